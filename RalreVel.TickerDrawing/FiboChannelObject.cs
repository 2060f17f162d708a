/*
 * Draws a Fibonacci channel from three control points: the first two fix a base line, and the
 * third sets how far and in which direction copies of it are laid out. Draw shifts the base line
 * by the screen offset from the first to the third point, scaled by each ratio in split. It fills
 * a translucent band between neighbouring copies, can extend each copy with long rays to either
 * side, and labels each copy with its percent and price. The segments from the last Draw are kept
 * in points, so InObject hit tests against whatever was drawn most recently. InitFibo must run
 * before Draw, because split and pens are read with the same index.
 */
namespace RalreVel.TickerDrawing
{
    using System;
    using System.Collections.Generic;
    using System.Drawing;

    public class FiboChannelObject : MultiLevelObjectsBase
    {
        public FontMapper ObjectFont { get; set; }

        public bool ExtendRight { get; set; }

        public bool ExtendLeft { get; set; }

        /// <summary>
        /// Used only when the first and third points coincide, to draw the single base line.
        /// </summary>
        private PenMapper LinePen
        {
            get;
            set;
        }

        public override int ControlPointNum
        {
            get{ return 3; }
        }

        public override int InitNum
        {
            get { return 3; }
        }

        /// <summary>
        /// One entry per drawn level, holding its two screen endpoints. Draw clears and refills it
        /// on every call.
        /// </summary>
        private List<KeyValuePair<PointF, PointF>> points = new List<KeyValuePair<PointF, PointF>>();

        public FiboChannelObject()
        {
            ObjectFont = new FontMapper("Tahoma", 9.0f);
            LinePen = new PenMapper(Color.Red);
            // Alpha (0 to 255) for the band fills, so 30 leaves them mostly see-through.
            Transparet = 30;
            ExtendLeft = ExtendRight = false;
        }

        public void InitFibo()
        {                         
            // Ratio 0 keeps the base line where it is, 1 moves it onto the third point, and larger
            // ratios go past it. pens runs parallel to split: pens[i] draws level i and tints the
            // band that ends at level i.
            split = new float[11] { 0f, 0.236f, 0.382f, 0.5f, 0.618f, 0.764f, 1f, 1.618f, 2.618f, 3.618f, 4.236f };
            pens = new PenMapper[11];
            pens[0] = new PenMapper(Color.FromArgb(245, 40, 40), 1);
            pens[1] = new PenMapper(Color.FromArgb(149, 204, 40), 1);
            pens[2] = new PenMapper(Color.FromArgb(40, 204, 40), 1);
            pens[3] = new PenMapper(Color.FromArgb(40, 204, 149), 1);
            pens[4] = new PenMapper(Color.FromArgb(40, 149, 204), 1);
            pens[5] = new PenMapper(Color.FromArgb(128, 128, 128), 1);
            pens[6] = new PenMapper(Color.FromArgb(40, 40, 204), 1);
            pens[7] = new PenMapper(Color.FromArgb(204, 40, 40), 1);
            pens[8] = new PenMapper(Color.FromArgb(149, 40, 204), 1);
            pens[9] = new PenMapper(Color.FromArgb(204, 40, 149), 1);
            pens[10] = new PenMapper(Color.FromArgb(204, 40, 149), 1);
        }

        public override bool InObject(int X, int Y)
        {
            // A hit on any level segment counts, with 7 passed as the tolerance. Otherwise the
            // check falls back to the highlight test.
            foreach (KeyValuePair<PointF, PointF> points2 in points)
                if (InLineSegment(X, Y, points2.Key, points2.Value, 7))
                    return true;
            return IsClickOnHighlight(X, Y);
        }

        public override void Draw(Graphics g)
        {
            base.Draw(g);
            PointF p1 = ToPointF(ControlPoints[0]); 
            PointF p2 = ToPointF(ControlPoints[1]);
            PointF p3 = ToPointF(ControlPoints[2]);
            // Each level is the base line moved by this offset times its ratio. For example, with
            // p1=(100,200) and p3=(100,150) the offset is (0,-50), so the 0.5 level is shifted by
            // (0,-25).
            float channelWidthInScreen = p3.X - p1.X;
            float channelHeightInScreen = p3.Y - p1.Y;

            // The price per level is taken between the first and third points, matching the
            // screen offset used for the drawn geometry.
            double channelHeightInPhys = ControlPoints[2].Y - ControlPoints[0].Y;
            double yValue = ControlPoints[0].Y;

            // Cleared before the early return below, so a collapsed channel leaves no level
            // segments to hit.
            points.Clear();

            // A third point on top of the first gives a zero offset, so every level would overlap;
            // only the base line is drawn.
            if (p1.Equals(p3))
            {
                g.DrawLine(LinePen.GetPen(), p1, p2);
                return;
            }

            // These hold the previous level's corners so a band can span from level i-1 to level
            // i. They are Empty while i is 0, which is why each fill is guarded by i > 0.
            PointF prevfivotP1 = PointF.Empty;
            PointF prevfivotP2 = PointF.Empty;
            PointF prevExLeft = PointF.Empty;
            PointF prevExRight = PointF.Empty;
            for (int i = 0; i < split.Length; i++)
            {
                float xOffset = channelWidthInScreen * split[i];
                float yOffset = channelHeightInScreen * split[i];
                
                PointF fivotP1 = new PointF(p1.X + xOffset, p1.Y + yOffset);
                PointF fivotP2 = new PointF(p2.X + xOffset, p2.Y + yOffset);

                // The corners are listed prev1, prev2, cur2, cur1, which walks the band's outline
                // without crossing itself.
                if (i > 0)
                    g.FillPolygon(new SolidBrush(Color.FromArgb(Transparet, pens[i].Color.R, pens[i].Color.G, pens[i].Color.B)), new PointF[] { prevfivotP1, prevfivotP2, fivotP2, fivotP1 });
                if (ExtendLeft)
                {
                    // The left ray passes the level's endpoints to the call in the opposite order
                    // from the right ray further down. The ray endpoints are kept so the next
                    // level can close the band beside them.
                    PointF exLeft = GraphicsUtil.GetRayAcrossPoints(fivotP2, fivotP1, 10000);
                    if (i > 0)
                        g.FillPolygon(new SolidBrush(Color.FromArgb(Transparet, pens[i].Color.R, pens[i].Color.G, pens[i].Color.B)), new PointF[] { prevExLeft, prevfivotP1, fivotP1, exLeft });
                    g.DrawLine(pens[i].GetPen(), fivotP1, exLeft);
                    prevExLeft = exLeft;
                }
                if (ExtendRight)
                {
                    PointF exRight = GraphicsUtil.GetRayAcrossPoints(fivotP1, fivotP2, 10000);
                    if (i > 0)
                        g.FillPolygon(new SolidBrush(Color.FromArgb(Transparet, pens[i].Color.R, pens[i].Color.G, pens[i].Color.B)), new PointF[] { prevfivotP2, prevExRight, exRight, fivotP2});
                    g.DrawLine(pens[i].GetPen(), fivotP2, exRight);
                    prevExRight = exRight;
                }
                prevfivotP1 = fivotP1;
                prevfivotP2 = fivotP2;

                points.Add(new KeyValuePair<PointF, PointF>(fivotP1, fivotP2));
                
                g.DrawLine(pens[i].GetPen(), fivotP1, fivotP2);

                // The price is the first point's Y plus the ratio times the Y distance to the
                // third point, rounded to 2 places. For example, with Y values 100 and 110, the
                // 0.618 level shows 106.18.
                String str = String.Format("{0}%({1})", split[i] * 100, System.Math.Round(yValue + (split[i] * channelHeightInPhys), 2));
                SizeF sz = ObjectFont.Measure(g, str);
                // The label is right-aligned 2 px to the left of the level's first endpoint and
                // centred vertically on it.
                ObjectFont.DrawString(str, g, new RectangleF(new PointF(fivotP1.X - sz.Width - 2, fivotP1.Y - sz.Height / 2), sz));
            }            
        }

        public override ObjectInit[] RegObject()
        {
            return new ObjectInit[1] { new ObjectInit("Fibo Channel", typeof(FiboChannelObject), "InitFibo", "Circle", "FibLine") };
        }
    }
}
