/*
 * Draws three Gann-style chart objects from fractional levels between control points.
 * GannBoxObject draws vertical time lines and horizontal price lines across the rectangle spanned
 * by its two points, tints the strip between neighbouring lines and can label each line on any
 * side. GannFanObject draws rays from the first point through fractions of the vertical drop to
 * the second point's X, shades the wedge between consecutive rays and labels each ray.
 * GannSquareObject draws a square grid whose step is the horizontal distance between its points.
 * Each class's InitGann fills the level and pen arrays that Draw and InObject index, and each
 * RegObject names that method.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;

namespace RalreVel.TickerDrawing
{

    public class GannBoxObject : MultiLevelObjectsBase
    {
        private PenMapper LinePen { get; set; }

        /// <summary>
        /// These four switches decide whether the level values are printed left of, right of, above
        /// or below the box lines.
        /// </summary>
        public bool LeftLable { get; set; }

        public bool RightLable { get; set; }

        public bool TopLable { get; set; }

        public bool BottomLable { get; set; }

        private float[] timeSplit;
        private PenMapper[] timePens;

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

        public override int ControlPointNum
        {
            get
            {
                return 2;
            }
        }

        public override int InitNum
        {
            get { return 2; }
        }

        public FontMapper ObjectFont { get; set; }


        public GannBoxObject()
            : base()
        {

            LinePen = new PenMapper(Color.Red);
            LinePen.Alpha = 0;
            ObjectFont = new FontMapper("Tohama", 11);
            Transparet = 30;

            LeftLable = RightLable = TopLable = BottomLable = true;
        }

        /// <summary>
        /// Hit-tests with a 7-pixel tolerance, first against every vertical time line and then
        /// against every horizontal price line. For example, with start (0,0), end (200,100) and
        /// timeSplit 0.5, the vertical line runs from (100,0) to (100,100). If no line is hit, it
        /// falls back to the highlight check.
        /// </summary>
        public override bool InObject(int X, int Y)
        {
            PointF start = ToPointF(ControlPoints[0]);
            PointF end = ToPointF(ControlPoints[1]);
            float deltaX = end.X - start.X;
            float deltaY = end.Y - start.Y;

            for (int i = 0; i < timeSplit.Length; i++)
            {
                PointF p1 = new PointF(start.X + deltaX * timeSplit[i], start.Y);
                PointF p2 = new PointF(start.X + deltaX * timeSplit[i], end.Y);
                if (InLineSegment(X, Y, p1, p2, 7))
                    return true;
            }

            for (int i = 0; i < split.Length; i++)
            {
                PointF p1 = new PointF(start.X, start.Y + deltaY * split[i]);
                PointF p2 = new PointF(end.X, start.Y + deltaY * split[i]);
                if (InLineSegment(X, Y, p1, p2, 7))
                    return true;
            }

            return IsMouseOverHighlight(X, Y);
        }

        public virtual void InitGann()
        {
            // Both axes use the same seven fractions. timePens must match timeSplit in length and
            // the price pens must match split, because Draw and InObject index them together.
            split = new float[] {
                0, 0.25f, 0.382f, 0.5f, 0.618f, 0.75f, 1
            };
            timeSplit = new float[] {
                0, 0.25f, 0.382f, 0.5f, 0.618f, 0.75f, 1
            };
            Pens = new PenMapper[7];
            Pens[0] = new PenMapper(Color.FromArgb(128, 128, 128), 1);
            Pens[1] = new PenMapper(Color.FromArgb(149, 204, 40), 1);
            Pens[2] = new PenMapper(Color.FromArgb(40, 204, 40), 1);
            Pens[3] = new PenMapper(Color.FromArgb(40, 204, 149), 1);
            Pens[4] = new PenMapper(Color.FromArgb(204, 40, 149), 1);
            Pens[5] = new PenMapper(Color.FromArgb(40, 40, 204), 1);
            Pens[6] = new PenMapper(Color.FromArgb(128, 128, 128), 1);
            timePens = new PenMapper[7];
            timePens[0] = new PenMapper(Color.FromArgb(128, 128, 128), 1);
            timePens[1] = new PenMapper(Color.FromArgb(149, 204, 40), 1);
            timePens[2] = new PenMapper(Color.FromArgb(40, 204, 40), 1);
            timePens[3] = new PenMapper(Color.FromArgb(40, 204, 149), 1);
            timePens[4] = new PenMapper(Color.FromArgb(204, 40, 149), 1);
            timePens[5] = new PenMapper(Color.FromArgb(40, 40, 204), 1);
            timePens[6] = new PenMapper(Color.FromArgb(128, 128, 128), 1);

        }

        /// <summary>
        /// The object reports its whole chart area as its extent, whatever its control points are.
        /// </summary>
        public override RectangleF GetMaxRect()
        {
            return Area.Rect;
        }

        public override void Draw(Graphics g)
        {
            base.Draw(g);
            PointF start = ToPointF(ControlPoints[0]);
            PointF end = ToPointF(ControlPoints[1]);
            float deltaX = end.X - start.X;
            float deltaY = end.Y - start.Y;

            PointF p1 = PointF.Empty;
            PointF p2 = PointF.Empty;

            // p1 and p2 carry the ends of the previous vertical line, so each pass after the first
            // fills the strip between that line and the current one with this level's colour at
            // Transparet alpha.
            for (int i = 0; i < timeSplit.Length; i++)
            {
                PointF p_1 = new PointF(start.X + deltaX * timeSplit[i], start.Y);
                PointF p_2 = new PointF(start.X + deltaX * timeSplit[i], end.Y);
                if (i > 0)
                {
                    g.FillPolygon(new SolidBrush(Color.FromArgb(this.Transparet,
                        timePens[i].Color.R,
                        timePens[i].Color.G,
                       timePens[i].Color.B)),
                        new PointF[] { p1, p_1, p_2, p2 });
                }
                SizeF s = ObjectFont.Measure(g, timeSplit[i].ToString());
                g.DrawLine(timePens[i].GetPen(), p_1, p_2);
                // The top label is centred on the line and placed 2 pixels above its upper end;
                // the bottom label sits 2 pixels below the lower end.
                if (TopLable)
                    g.DrawString(timeSplit[i].ToString(), ObjectFont.TextFont,
                        new SolidBrush(Color.FromArgb(ObjectFont.TextBrush.Alpha,
                             pens[i].Color)), p_1.X - s.Width / 2,
                            p_1.Y - s.Height - 2);
                if (BottomLable)
                    g.DrawString(timeSplit[i].ToString(), ObjectFont.TextFont,
                        new SolidBrush(Color.FromArgb(ObjectFont.TextBrush.Alpha,
                             pens[i].Color)), p_1.X - s.Width / 2,
                            p_2.Y + 2);
                p1 = p_1;
                p2 = p_2;
            }
            // Horizontal levels run from start.Y by fractions of deltaY. For example, with start
            // (0,0), end (200,100) and split 0.25, the line runs from (0,25) to (200,25). Nothing
            // is filled at i = 0, so the values left in p1 and p2 by the time loop are replaced
            // before any polygon uses them.
            for (int i = 0; i < split.Length; i++)
            {
                PointF p1_ = new PointF(start.X, start.Y + deltaY * split[i]);
                PointF p2_ = new PointF(end.X, start.Y + deltaY * split[i]);
                if (i > 0)
                {
                    g.FillPolygon(new SolidBrush(Color.FromArgb(this.Transparet,
                        pens[i].Color.R,
                        pens[i].Color.G,
                     pens[i].Color.B)),
                        new PointF[] { p1, p1_, p2_, p2 });
                }
                SizeF s = ObjectFont.Measure(g, split[i].ToString());
                g.DrawLine(pens[i].GetPen(), p1_, p2_);
                // The left label is right-aligned 2 pixels before start.X, and the right label
                // begins 2 pixels after end.X. Both are centred vertically on the line.
                if (LeftLable)
                    g.DrawString(split[i].ToString(), ObjectFont.TextFont,
                        new SolidBrush(Color.FromArgb(ObjectFont.TextBrush.Alpha,
                             pens[i].Color)),
                            p1_.X - s.Width - 2,
                            p1_.Y - s.Height / 2);
                if (RightLable)
                    g.DrawString(split[i].ToString(), ObjectFont.TextFont,
                        new SolidBrush(Color.FromArgb(ObjectFont.TextBrush.Alpha,
                             pens[i].Color)),
                            p2_.X + 2,
                            p1_.Y - s.Height / 2);
                p1 = p1_;
                p2 = p2_;
            }
        }

        public override ObjectInit[] RegObject()
        {
            return new ObjectInit[]{
                new ObjectInit("Gann Box", typeof(GannBoxObject),
                    "InitGann","Channel","ChannelCross")
            };
        }

    }


    public class GannFanObject : MultiLevelObjectsBase
    {
        private PenMapper LinePen { get; set; }

        public FontMapper ObjectFont { get; set; }

        private string[] strings;

        public string[] Strings
        {
            get { return strings; }
            set { strings = value; }
        }

        /// <summary>
        /// Far ends of the rays drawn in the last Draw pass. InObject tests against these, so it
        /// finds no rays before the first draw.
        /// </summary>
        List<PointF> rays = new List<PointF>();
        public GannFanObject()
            : base()
        {

            LinePen = new PenMapper(Color.Gray, 1);
            ObjectFont = new FontMapper("Tahoma", 9);
            Transparet = 30;

        }

        public void InitGann()
        {
            // strings[i] is the label printed for ray i, so strings and the pens set here must
            // have as many entries as split.
            split = new float[] {
                0.125f, 0.25f, 0.33333334f, 0.5f, 1, 2, 3, 4, 8
            };
            strings = new string[] {
                "1/8", "1/4", "1/3", "1/2", "1", "2", "3", "4", "8"
            };

            Pens = new PenMapper[9];
            pens[0] = new PenMapper(Color.FromArgb(245, 40, 40), 1);
            pens[1] = new PenMapper(Color.FromArgb(149, 204, 40), 1);
            pens[2] = new PenMapper(Color.FromArgb(40, 204, 40), 1);
            pens[3] = new PenMapper(Color.FromArgb(40, 204, 149), 1);
            pens[4] = new PenMapper(Color.FromArgb(40, 149, 204), 1);
            pens[5] = new PenMapper(Color.FromArgb(128, 128, 128), 1);
            pens[6] = new PenMapper(Color.FromArgb(40, 40, 204), 1);
            pens[7] = new PenMapper(Color.FromArgb(204, 40, 40), 1);
            pens[8] = new PenMapper(Color.FromArgb(149, 40, 204), 1);
        }

        public override RectangleF GetMaxRect()
        {
            return base.GetMaxRect();
        }

        public override bool InObject(int X, int Y)
        {
            PointF start = ToPointF(ControlPoints[0]);

            foreach (PointF end in rays)
            {
                if (InLineSegment(X, Y, start, end, 7))
                    return true;
            }

            // When no ray is within 7 pixels, the click highlight check decides.
            return IsClickOnHighlight(X, Y);
        }

        public override void Draw(Graphics g)
        {
            base.Draw(g);
            try
            {
                PointF p1 = ToPointF(ControlPoints[0]);
                PointF p2 = ToPointF(ControlPoints[1]);
                PointF p22 = PointF.Empty;
                // The ray list is rebuilt on every pass, so hit-testing follows the latest
                // drawing.
                rays.Clear();
                float d = 100;

                Pen xaxis = new Pen(Color.Gray, 0.3f);
                // _a and _b lie 100 pixels above and below the origin on its vertical. Together
                // with p2 they define the lines that the label anchors are intersected with.
                PointF _a = new PointF(p1.X, p1.Y - d);
                PointF _b = new PointF(p1.X, p1.Y + d);

                for (int i = 0; i < split.Length; i++)
                {
                    // Point on the vertical through p2 at a fraction of the drop from p1. For
                    // example, with p1 (0,0) and p2 (100,50), split 0.5 gives (100,25) and split 2
                    // gives (100,100).
                    PointF p_2 = new PointF(p2.X, p1.Y + (p2.Y - p1.Y) * split[i]);
                    PointF p_22 = GraphicsUtil.GetRayAcrossPoints(p1, p_2, 100000);


                    // A zero-width pen skips the level completely: no wedge, line, label or
                    // hit-test ray is produced. p22 keeps the previous ray, so the next wedge
                    // starts from the last ray that was drawn.
                    if (pens[i].Width == 0)
                        continue;

                    // The first ray drawn has no earlier ray, so it gets no wedge; each later ray
                    // gets a triangle filled back to the previous one.
                    if (!p22.IsEmpty)
                    {
                        g.FillPolygon(new SolidBrush(Color.FromArgb(this.Transparet,
                        pens[i].Color.R,
                        pens[i].Color.G,
                     pens[i].Color.B)),
                        new PointF[] { p1, p22, p_22 });
                    }

                    g.DrawLine(pens[i].GetPen(), p1, p_22);


                    PointF pp = PointF.Empty;

                    // Anchors the label according to whether the second point is below the origin
                    // on screen and whether the ratio is under, at or over 1. At ratio 1 the label
                    // sits on p2; otherwise it sits where the ray crosses the line from _a or _b
                    // to p2.
                    if (p1.Y < p2.Y)
                    {
                        if (split[i] < 1)
                            pp = GraphicsUtil.FindIntersectionFast(_a, p2, p1, p_22);
                        else if (split[i] == 1)
                            pp = p2;
                        else
                            pp = GraphicsUtil.FindIntersectionFast(_b, p2, p1, p_22);
                    }
                    else
                    {
                        if (split[i] < 1)
                            pp = GraphicsUtil.FindIntersection(_b, p2, p1, p_22);
                        else if (split[i] == 1)
                            pp = p2;
                        else
                            pp = GraphicsUtil.FindIntersection(_a, p2, p1, p_22);
                    }


                    // The label box starts at the anchor and is sized to the measured text.
                    g.DrawString(strings[i], ObjectFont.TextFont,
                        new SolidBrush(Color.FromArgb(ObjectFont.TextBrush.Alpha,
                        pens[i].Color.R, pens[i].Color.G, pens[i].Color.B)),
                        new RectangleF(pp, ObjectFont.Measure(g, strings[i])));


                    rays.Add(p_22);
                    p22 = p_22;



                }
            }
            catch (Exception)
            {
            }


        }

        public override ObjectInit[] RegObject()
        {
            return new ObjectInit[] { 
                new ObjectInit("Gann Fan",typeof(GannFanObject),
                    "InitGann","Channel","ChannelCross")
            };
        }

    }


    /// <summary>
    /// Gann Square
    /// </summary>
    public class GannSquareObject : MultiLevelObjectsBase
    {
        private PointF[] fanSplit;
        private PenMapper[] fanPens;
        private PointF[] arcsSplit;
        private PenMapper[] arcPens;

        public override int ControlPointNum
        {
            get
            {
                return 2;
            }
        }

        public override int InitNum
        {
            get { return 2; }
        }

        public PointF[] FanSplit
        {
            get { return fanSplit; }
            set { fanSplit = value; }
        }

        public PenMapper[] FanPens
        {
            get { return fanPens; }
            set { fanPens = value; }
        }

        public PointF[] ArcSplit
        {
            get { return arcsSplit; }
            set { arcsSplit = value; }
        }

        public PenMapper[] ArcPens
        {
            get { return arcPens; }
            set { arcPens = value; }
        }

        public GannSquareObject()
            : base()
        {
            LinePen = new PenMapper(Color.Red);
            LinePen.Alpha = 0;
            Transparet = 30;

        }

        public void InitGann()
        {
            // Six steps from 0 to 5; pens has a matching six entries because Draw indexes pens[i]
            // for each step.
            split = new float[]{
                0,1,2,3,4,5
            };
            fanSplit = new PointF[]{
                new PointF(8,1), new PointF(8,1),new PointF(8,1),new PointF(5,1),new PointF(4,1),new PointF(3,1),
                new PointF(2,1),
                new PointF(1,1),new PointF(1,2),new PointF(1,3),new PointF(1,4),new PointF(1,5),new PointF(1,8),
            };
            pens = new PenMapper[6] {
                    new PenMapper(Color.FromArgb(128,128,128), 1),
                    new PenMapper(Color.FromArgb(149, 204, 40), 1),
                    new PenMapper(Color.FromArgb(40, 204, 40), 1),
                    new PenMapper(Color.FromArgb(40, 204, 149), 1),
                    new PenMapper(Color.FromArgb(204, 40, 149), 1),
                    new PenMapper(Color.FromArgb(40, 40, 204), 1)
            };
            fanPens = new PenMapper[]{
                    new PenMapper(Color.FromArgb(245, 40, 40), 1),
                    new PenMapper(Color.FromArgb(149, 204, 40), 1),
                    new PenMapper(Color.FromArgb(40, 204, 40), 1),
                    new PenMapper(Color.FromArgb(40, 204, 149), 1),
                    new PenMapper(Color.FromArgb(40, 149, 204), 1),
                    new PenMapper(Color.FromArgb(128, 128, 128), 1),
                    new PenMapper(Color.FromArgb(40, 40, 204), 1),
                    new PenMapper(Color.FromArgb(204, 40, 40), 1),
                    new PenMapper(Color.FromArgb(149, 40, 204), 1),
                    new PenMapper(Color.FromArgb(204, 40, 149), 1),
                    new PenMapper(Color.FromArgb(204, 40, 149), 1)
            };
            arcPens = new PenMapper[]{
                    new PenMapper(Color.FromArgb(128,128,128), 1),
                    new PenMapper(Color.FromArgb(149, 204, 40), 1),
                    new PenMapper(Color.FromArgb(40, 204, 40), 1),
                    new PenMapper(Color.FromArgb(40, 204, 149), 1),
                    new PenMapper(Color.FromArgb(204, 40, 149), 1),
                    new PenMapper(Color.FromArgb(40, 40, 204), 1),
                    new PenMapper(Color.FromArgb(128, 128, 128), 1)
            };
        }

        public override RectangleF GetMaxRect()
        {
            return Area.Rect;
        }

        public override void Draw(Graphics g)
        {
            base.Draw(g);
            PointF start = ToPointF(ControlPoints[0]);
            PointF end = ToPointF(ControlPoints[1]);
            // The horizontal distance between the points is the step on both axes, so the grid is
            // square in pixels and end.Y is not used. deltaA is the full side, five steps. For
            // example, with start (10,10) and end.X 30, the step is 20 and the side is 100, so i =
            // 2 gives a horizontal line at y 50 from x 10 to 110.
            Single deltaL = end.X - start.X;
            Single deltaA = deltaL * split[split.Length - 1];
            for (int i = 0; i < split.Length; ++i)
            {
                PointF h_1 = new PointF(start.X, start.Y + deltaL * split[i]);
                PointF h_2 = new PointF(start.X + deltaA, start.Y + deltaL * split[i]);
                PointF v_1 = new PointF(start.X + deltaL * split[i], start.Y);
                PointF v_2 = new PointF(start.X + deltaL * split[i], start.Y + deltaA);
                g.DrawLine(pens[i].GetPen(), h_1, h_2);
                g.DrawLine(pens[i].GetPen(), v_1, v_2);
            }
        }

        public override ObjectInit[] RegObject()
        {
            return new ObjectInit[]{
                new ObjectInit("Gann Square", typeof(GannSquareObject),
                    "InitGann","Channel","ChannelCross")
            };
        }
    }

}
