/*
 * Projects horizontal level lines from three control points. The vertical distance between the
 * first two anchors is scaled by each ratio in Split and laid off from the third anchor, and each
 * level runs between the X of the second and third anchors. An Init method fills Split with
 * Fibonacci or fractional ratios, CalcPoint turns them into line endpoints, and GetRegion adds a
 * label box per level. On its first successful Draw, the object replaces itself in the manager's
 * list with a TickerFibonacciLineProjectionBase. That replacement is given the same ratios, a
 * cycled set of static pens, the font, the area and the anchors.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;

namespace RalreVel.TickerDrawing
{
    /// <summary>
    /// 设计版本 Fibonacci Line Projection & Percentage Line Projection
    /// </summary>

    [Serializable]
    public class FibonacciLineProjectionObject : LineGroupTextObject
    {
        SizeF sf;

        /// <summary>
        /// Ratios, one per level line. CalcPoint, GetRegion and ConvertToTickerVersion all index
        /// this array, so an Init method or the setter must fill it first.
        /// </summary>
        float[] split;
        public float[] Split
        {
            get { return split; }
            set { split = value; }
        }

        /// <summary>
        /// Passed to SetSnapPrice at the start of CalcPoint, before the anchors are read.
        /// </summary>
        SnapType snap = SnapType.None;
        [System.ComponentModel.DefaultValue(SnapType.None)]
        public SnapType Snap
        {
            get { return snap; }
            set { snap = value; }
        }

        bool openStart = false;
        [System.ComponentModel.DefaultValue(false)]
        public bool OpenStart
        {
            get { return openStart; }
            set { openStart = value; }
        }

        bool openEnd = false;
        [System.ComponentModel.DefaultValue(false)]
        public bool OpenEnd
        {
            get { return openEnd; }
            set { openEnd = value; }
        }

        /// <summary>
        /// Replaced by the Init method that runs; the default stays only when neither ran.
        /// </summary>
        string fibonnaciType = "Fibonacci";
        [System.ComponentModel.DefaultValue("Fibonacci")]
        public string FibonnaciType
        {
            get { return fibonnaciType; }
            set { fibonnaciType = value; }
        }

        public FibonacciLineProjectionObject()
        {
            SmoothingMode = ObjectSmoothingMode.Default;
            ObjectFont.TextFont = new Font(ObjectFont.TextFont, FontStyle.Italic);
            // The label shows the level's price with two decimals and its ratio as a percentage;
            // GetStr fills {0} with the price and {1} with the ratio.
            TextFormat = "{0:f2} {1:p2}";
        }

        public void InitFibonacciP()
        {
            fibonnaciType = "FibonacciP";
            // Six levels from 0 to 1, so index 0 and index 5 are the end levels.
            Split = new float[6] { 0f, 0.236f, 0.382f, 0.5f, 0.618f, 1f};
        }

        public void InitPercentP()
        {
            fibonnaciType = "PercentP";
            // Eleven levels in eighths and thirds, from 0 to 1.
            Split = new float[11] { 0.0f, 0.125f, 0.25f, 0.333333343f, 0.375f, 0.5f, 0.625f, 0.6666667f, 0.75f, 0.875f, 1f};
        }

        /// <summary>
        /// Price = (Y0 − Y1) × ratio + Y2 − (Y0 − Y1). Ratio 1 lands on the third anchor's price,
        /// and ratio 0 one full Y0 − Y1 span away from it. Example: Y0 100, Y1 80 and Y2 90 give 70
        /// at 0, 77.64 at 0.382 and 90 at 1.
        /// </summary>
        double GetPrice(int LineIndex)
        {
            return (ControlPoints[0].Y - ControlPoints[1].Y) * split[LineIndex] + ControlPoints[2].Y + ControlPoints[1].Y - ControlPoints[0].Y;
        }

        public override int InitNum
        {
            get { return 3; }
        }

        public override int ControlPointNum
        {
            get { return 3; }
        }

        public override void CalcPoint()
        {
            // Snapping runs first, so the anchors read below are the snapped values.
            SetSnapPrice(snap);

            PointF p = ToPointF(ControlPoints[0]);
            PointF ps = ToPointF(ControlPoints[1]);
            PointF pe = ToPointF(ControlPoints[2]);

            pfStart = new PointF[split.Length];
            pfEnd = new PointF[split.Length];

            // Only the Y of this scratch point changes, to turn each level price into a screen Y.
            // The X ends of each line come from the second and third anchors.
            ObjectPoint point = new ObjectPoint(ControlPoints[0].X, 0.0);
            for (int i = 0; i < split.Length; i++)
            {
                point.Y = GetPrice(i);
                PointF p1 = ToPointF(point);
                pfStart[i] = new PointF(ps.X, p1.Y);
                pfEnd[i] = new PointF(pe.X, p1.Y);
            }
            OpenStartEnd(openStart, openEnd);
        }

        string GetStr(int i)
        {
            return string.Format(TextFormat, GetPrice(i), split[i]);
        }

        /// <summary>
        /// Label box for level i: it starts at the left end of the line at the line's Y. It is as
        /// wide as the line or the text, whichever is wider, and as tall as the text.
        /// </summary>
        RectangleF GetRect(int i)
        {
            SizeF sz = ObjectFont.Measure(CurrentGraphics, GetStr(i));
            float l = Math.Min(pfStart[i].X, pfEnd[i].X);
            float t = pfStart[i].Y;
            float w = Math.Max(Math.Abs(pfStart[i].X - pfEnd[i].X), sz.Width);
            float h = sz.Height;
            return new RectangleF(l, t, w, h);
        }

        public override Region GetRegion()
        {
            Region reg = base.GetRegion();
            // Measuring text needs a Graphics; without one, only the base region is returned.
            if (CurrentGraphics != null)
                for (int i = 0; i < split.Length; i++)
                    reg.Union(GetRect(i));
            return reg;
        }

        /// <summary>
        /// Both arrays are static and shared by every instance. linePens is rebuilt only when the line
        /// count changes.
        /// </summary>
        static PenMapper[] linePens;
        static PenMapper[] pens;

        TickerFibonacciLineProjectionBase fb;
        /// <summary>
        /// Swaps this object for a TickerFibonacciLineProjectionBase at the same list position, so
        /// draw order is kept. It then refreshes the designer so the replacement gets painted.
        /// </summary>
        public void ConvertToTickerVersion(Graphics g)
        {
            // The 18 colours are built once and then reused by every instance.
            if (pens == null)
            {
                pens = new PenMapper[18];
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
                pens[11] = new PenMapper(Color.FromArgb(100, 100, 100), 1);
                pens[12] = new PenMapper(Color.FromArgb(55, 55, 55), 1);
                pens[13] = new PenMapper(Color.FromArgb(40, 204, 149), 1);
                pens[14] = new PenMapper(Color.FromArgb(40, 149, 204), 1);
                pens[15] = new PenMapper(Color.FromArgb(200, 200, 140), 1);
                pens[16] = new PenMapper(Color.FromArgb(149, 204, 40), 1);
                pens[17] = new PenMapper(Color.FromArgb(245, 40, 40), 1);
            }

            // Pens are handed out in turn, so level i gets pens[i mod 18]. The array is rebuilt
            // only when the level count differs from the last build, so alternating between
            // 6-level and 11-level objects rebuilds it on each switch.
            if (linePens == null || linePens.Length != split.Length)
            {
                linePens = new PenMapper[split.Length];
                int c = 0;
                for (int i = 0; i < linePens.Length; i++)
                {
                    linePens[i] = pens[c];
                    c++;
                    if (c >= pens.Length)
                        c = 0;
                }
                // The first, last and a middle level get width 2. For 6 levels those are indices
                // 0, 5 and 3. For an odd count such as 11, the middle index becomes 0, so only 0
                // and 10 are widened.
                linePens[0].Width = 2;
                linePens[linePens.Length - 1].Width = 2;
                linePens[linePens.Length % 2 == 0 ? (linePens.Length / 2) : 0].Width = 2;
            }

            // If this object is no longer in the list, nothing is built and fb stays null, so the
            // next Draw tries again.
            int currentIndex = Manager.Objects.IndexOf(this);
            if (currentIndex == -1)
                return;

            fb = new TickerFibonacciLineProjectionBase();
            // The arrays are assigned by reference, so the replacement shares Split and the
            // current linePens array. A later rebuild of linePens creates a new array and leaves
            // this one alone.
            fb.Split = split;
            fb.Pens = linePens;
            fb.ObjectFont = this.ObjectFont;
            fb.LinePen = this.LinePen;
            fb.Area = this.Area;
            fb.AreaName = this.AreaName;
            fb.ControlPoints[0] = ControlPoints[0];
            fb.ControlPoints[1] = ControlPoints[1];
            fb.ControlPoints[2] = ControlPoints[2];

            Manager.Objects.RemoveAt(currentIndex);
            Manager.Objects.Insert(currentIndex, fb);
            Manager.Canvas.DesignerControl.Refresh();
        }

        public override void Draw(Graphics g)
        {
            // Draw only performs the conversion and paints nothing itself; once fb is set, later
            // calls do nothing.
            if(fb == null)
                ConvertToTickerVersion(g);
        }

        /// <summary>
        /// Both entries use this class and differ in the Init method they name; only the Fibonacci
        /// entry passes the extra argument 300.
        /// </summary>
        public override ObjectInit[] RegObject()
        {
            ObjectInit[] os = new ObjectInit[2];
            os[0] = new ObjectInit("Fibonacci Line Projection", typeof(FibonacciLineProjectionObject), "InitFibonacciP", "LineGroup", "FibLinePro", 300);
            os[1] = new ObjectInit("Percentage Line Projection", typeof(FibonacciLineProjectionObject), "InitPercentP", "LineGroup", "PercentLinePro");
            return os;
        }
    }
}
