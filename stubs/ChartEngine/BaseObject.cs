// Plain stand-in for the maker's chart engine (not in the project; no registry serves it): the base of every
// drawing. BaseObject maps its control points (OLE date, price) to pixels through the chart's bars and its
// area's Y axis, hit-tests lines and control points and draws its control-point handles; MultiLevelObjectsBase,
// LineGroupObject and LineGroupTextObject are the bases of the level, line-group and labelled line-group drawings.
using System;
using System.Drawing;
using System.Linq;

namespace RalreVel.TickerDrawing
{
    public partial class BaseObject
    {
        /// <summary>Pixels around a line or a control point that still count as on it.</summary>
        internal const float Tolerance = 5;

        public BaseObject()
        {
            ControlPoints = new ObjectPoint[ControlPointNum];
            LinePen = new PenMapper(Color.Black, 1);
        }

        public virtual int ControlPointNum
        {
            get { return 2; }
        }

        /// <summary>Points placed by mouse when the drawing is made.</summary>
        public virtual int InitNum
        {
            get { return ControlPointNum; }
        }

        public ObjectPoint[] ControlPoints { get; set; }
        public PointF[] InitPoints { get; set; }
        public PenMapper LinePen { get; set; }
        public ObjectManager Manager { get; set; }
        public FormulaArea Area { get; set; }
        public string AreaName { get; set; }
        /// <summary>True while a control point is dragged.</summary>
        public bool InMove { get; set; }
        public ObjectSmoothingMode SmoothingMode { get; set; }
        /// <summary>The entry the drawing was made from.</summary>
        public ObjectInit ObjectType { get; set; }
        /// <summary>Whether dragged control points snap to the bar's prices.</summary>
        internal SnapType SnapPrice { get; private set; }

        public virtual ObjectInit[] RegObject()
        {
            return new ObjectInit[0];
        }

        public virtual void Draw(Graphics g)
        {
            if (SmoothingMode == ObjectSmoothingMode.AntiAlias)
                g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias;
        }

        /// <summary>Recomputes points a drawing derives from its control points; none here.</summary>
        public virtual void CalcPoint() { }

        /// <summary>On a line between consecutive control points, or on the highlight.</summary>
        public virtual bool InObject(int X, int Y)
        {
            PointF[] p = ToPoints(ControlPoints);
            for (int i = 0; i + 1 < p.Length; i++)
                if (InLineSegment(X, Y, p[i], p[i + 1], Tolerance))
                    return true;
            return IsClickOnHighlight(X, Y);
        }

        public virtual RectangleF GetMaxRect()
        {
            return GetMaxRect(ToPoints(ControlPoints));
        }

        /// <summary>The box around the points, widened by the pen and the handles.</summary>
        protected RectangleF GetMaxRect(PointF[] points)
        {
            float pad = LinePen.Width + Tolerance;
            float left = points.Min(p => p.X), top = points.Min(p => p.Y);
            return RectangleF.FromLTRB(left - pad, top - pad, points.Max(p => p.X) + pad, points.Max(p => p.Y) + pad);
        }

        public virtual Region GetRegion()
        {
            return new Region(GetMaxRect());
        }

        public PointF ToPointF(ObjectPoint point)
        {
            return new PointF(Area.Canvas.Chart.DateToX(point.X), Area.AxisY.CalcY(point.Y));
        }

        public PointF[] ToPoints(ObjectPoint[] points)
        {
            return Array.ConvertAll(points, ToPointF);
        }

        public static double Dist(PointF a, PointF b)
        {
            return Math.Sqrt((a.X - b.X) * (a.X - b.X) + (a.Y - b.Y) * (a.Y - b.Y));
        }

        /// <summary>Whether (x, y) lies within tolerance pixels of the segment p1-p2.</summary>
        public bool InLineSegment(float x, float y, PointF p1, PointF p2, float tolerance)
        {
            float dx = p2.X - p1.X, dy = p2.Y - p1.Y;
            float len = dx * dx + dy * dy;
            float t = len == 0 ? 0 : Math.Max(0, Math.Min(1, ((x - p1.X) * dx + (y - p1.Y) * dy) / len));
            return Dist(new PointF(x, y), new PointF(p1.X + t * dx, p1.Y + t * dy)) <= tolerance;
        }

        /// <summary>Index of the control point under p, or -1.</summary>
        public int GetControlPoint(Point p)
        {
            PointF[] points = ToPoints(ControlPoints);
            for (int i = 0; i < points.Length; i++)
                if (Dist(points[i], p) <= Tolerance)
                    return i;
            return -1;
        }

        /// <summary>On a control point or on the highlight line.</summary>
        public bool IsClickOnHighlight(int X, int Y)
        {
            return GetControlPoint(new Point(X, Y)) >= 0 || IsMouseOverHighlight(X, Y);
        }

        protected virtual bool IsMouseOverHighlight(float x, float y)
        {
            return IsMouseOverHighlight(x, y, GetHighLightStartPoint(), GetHighLightEndPoint());
        }

        protected bool IsMouseOverHighlight(float x, float y, PointF start, PointF end)
        {
            return InLineSegment(x, y, start, end, Tolerance);
        }

        /// <summary>The highlight runs from the first to the last control point.</summary>
        protected virtual PointF GetHighLightStartPoint()
        {
            return ToPointF(ControlPoints[0]);
        }

        protected virtual PointF GetHighLightEndPoint()
        {
            return ToPointF(ControlPoints[ControlPoints.Length - 1]);
        }

        public void SetSnapPrice(SnapType snap)
        {
            SnapPrice = snap;
        }

        /// <summary>Small squares on the control points of the selected drawing.</summary>
        internal void DrawHandles(Graphics g)
        {
            foreach (PointF p in ToPoints(ControlPoints))
            {
                g.FillRectangle(Brushes.White, p.X - 3, p.Y - 3, 6, 6);
                g.DrawRectangle(Pens.Black, p.X - 3, p.Y - 3, 6, 6);
            }
        }
    }

    /// <summary>A drawing of several levels: Split holds the level ratios, Pens one pen a level.</summary>
    public class MultiLevelObjectsBase : BaseObject
    {
        protected float[] split;
        protected PenMapper[] pens;

        public float[] Split
        {
            get { return split; }
            set { split = value; }
        }

        public PenMapper[] Pens
        {
            get { return pens; }
            set { pens = value; }
        }

        /// <summary>Alpha of the fills between levels.</summary>
        public int Transparet { get; set; }
    }

    /// <summary>A group of segments pfStart[i]-pfEnd[i] that CalcPoint computes from the control points.</summary>
    public class LineGroupObject : BaseObject
    {
        protected PointF[] pfStart = new PointF[0];
        protected PointF[] pfEnd = new PointF[0];

        /// <summary>Stretches the segments out to the left and/or right edge of the area.</summary>
        protected void OpenStartEnd(bool openStart, bool openEnd)
        {
            for (int i = 0; i < pfStart.Length; i++)
            {
                if (openStart)
                    pfStart[i] = Stretch(pfEnd[i], pfStart[i]);
                if (openEnd)
                    pfEnd[i] = Stretch(pfStart[i], pfEnd[i]);
            }
        }

        PointF Stretch(PointF from, PointF to)
        {
            if (from.X == to.X)
                return to;
            float x = to.X > from.X ? Area.Rect.Right : Area.Rect.Left;
            return new PointF(x, from.Y + (to.Y - from.Y) * (x - from.X) / (to.X - from.X));
        }

        public override bool InObject(int X, int Y)
        {
            for (int i = 0; i < pfStart.Length; i++)
                if (InLineSegment(X, Y, pfStart[i], pfEnd[i], Tolerance))
                    return true;
            return IsClickOnHighlight(X, Y);
        }

        public override void Draw(Graphics g)
        {
            base.Draw(g);
            CalcPoint();
            Pen pen = LinePen.GetPen();
            for (int i = 0; i < pfStart.Length; i++)
                g.DrawLine(pen, pfStart[i], pfEnd[i]);
        }
    }

    /// <summary>A line group with a text a line; CurrentGraphics is the Graphics of the last paint.</summary>
    public class LineGroupTextObject : LineGroupObject
    {
        public LineGroupTextObject()
        {
            ObjectFont = new FontMapper("Tahoma", 9);
            TextFormat = "{0}";
        }

        public FontMapper ObjectFont { get; set; }
        public string TextFormat { get; set; }
        protected Graphics CurrentGraphics { get; set; }

        public override void Draw(Graphics g)
        {
            CurrentGraphics = g;
            base.Draw(g);
        }
    }
}
