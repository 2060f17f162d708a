/*
 * Shared base for Fibonacci-style level drawings placed on a chart area. It holds the label
 * settings (font, level and price alignment, rounding, whether each label shows) and the level
 * segments the last Draw produced in drawnPoints. While the object is being moved, Draw clamps the
 * dragged control point to the chart's start and end time before base drawing runs; subclasses
 * call this Draw first and then draw their own levels. InObject tests the polyline through the
 * control points, then the stored level lines, and then the highlight.
 */
namespace RalreVel.TickerDrawing
{
    using System;
    using System.Collections.Generic;
    using System.Drawing;

    using RalreVel.TickerForm;

    public class TickerFibonacciBase : MultiLevelObjectsBase
    {
        public StringAlignment PriceAlignement { get; set; }

        public StringAlignment LevelsAlignement { get; set; }

        public int RoundDigits { get; set; }

        public bool Levels { get; set; }

        public bool Price { get; set; }

        /// <summary>
        /// Quadrant code from GetCurrentCase, set by subclasses during Draw.
        /// </summary>
        public int currentCase;

        public FontMapper ObjectFont { get; set; }

        /// <summary>
        /// Filled by subclasses' Draw. InObject tests these with tolerance 2, tighter than the 7
        /// used for the control line.
        /// </summary>
        protected List<KeyValuePair<PointF, PointF>> drawnPoints = new List<KeyValuePair<PointF, PointF>>();
        protected StringFormat levelsFormat = new StringFormat();
        protected StringFormat priceFormat = new StringFormat();

        public override int ControlPointNum
        {
            get { return 2; }
        }

        public TickerFibonacciBase()
        {
            LinePen = new PenMapper(Color.FromArgb(100, 100, 100), 1);
            LinePen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash;
            ObjectFont = new FontMapper("Arial", 9.0f);
            ObjectFont.TextBrush = new BrushMapper(Color.Red);
            ObjectFont.LineAlignment = StringAlignment.Near;
            ObjectFont.Alignment = StringAlignment.Near;
            Transparet = 30;
            RoundDigits = 2;
            Levels = true;
            Price = true;
            LevelsAlignement = StringAlignment.Near;
            PriceAlignement = StringAlignment.Far;
        }

        public virtual void InitFibo()
        {           
            // Empties split and pens so subclasses fill their own. ControlPoints is sized from
            // ControlPointNum, so a subclass that returns 3 gets three slots.
            InitPoints = new PointF[1] { new PointF(1, 1) };
            ControlPoints = new ObjectPoint[ControlPointNum];
            split = new float[0];
            pens = new PenMapper[0];
        }

        public override bool InObject(int X, int Y)
        {
            PointF[] points = ToPoints(ControlPoints);
            // Consecutive control points form the segments: 0-1, then 1-2 when there is a third
            // point.
            for (int i = 0; i < points.Length - 1; i++)
                if (InLineSegment(X, Y, points[i], points[i + 1], 7))
                    return true;
            foreach (KeyValuePair<PointF, PointF> points2 in drawnPoints)
                if (InLineSegment(X, Y, points2.Key, points2.Value, 2))
                    return true;
            return IsClickOnHighlight(X, Y);
        }

        public override RectangleF GetMaxRect()
        {
            return Area.Rect;
        }

        /// <summary>
        /// Always rounds to 2 places, whatever RoundDigits is set to.
        /// </summary>
        public double GetPrice(float y)
        {
            return System.Math.Round(Area.AxisY.GetValueFromY(y), 2);
        }

        /// <summary>
        /// Classifies p2 against p1 in screen coordinates, where Y grows downward. 1 is up-right, 2
        /// is up-left, 3 is down-right and 4 is down-left. Equal X falls into 2 or 4, and equal Y
        /// into 3 or 4.
        /// </summary>
        public int GetCurrentCase(PointF p1, PointF p2)
        {
            if (p2.Y < p1.Y)
            {
                if(p2.X > p1.X)
                    return 1;
                return 2;
            }
            else
            {
                if (p2.X > p1.X)
                    return 3;
                return 4;
            }
        }

        /// <summary>
        /// Swaps Far and Near; Center, and any other value, maps to Center.
        /// </summary>
        public StringAlignment GetAlignementOpz(StringAlignment ali)
        {
            if (ali == StringAlignment.Far)
                return StringAlignment.Near;
            if (ali == StringAlignment.Near)
                return StringAlignment.Far;
            return StringAlignment.Center;
        }

        public void FixControlPoints()
        {
            // The mouse position is converted to designer-control coordinates to find which
            // control point is being dragged. A negative result means none is, and nothing
            // changes.
            Point p = Manager.Canvas.DesignerControl.PointToClient(System.Windows.Forms.Control.MousePosition);
            int pointType = GetControlPoint(p);
            if (pointType < 0)
                return;
            // X is a time as an OLE Automation date. At most one bound is applied per call, and Y
            // is kept.
            if (ControlPoints[pointType].X > Manager.Canvas.Chart.EndTime.ToOADate())
            {
                ControlPoints[pointType] = new ObjectPoint(Manager.Canvas.Chart.EndTime.ToOADate(), ControlPoints[pointType].Y);
                return;
            }
            if (ControlPoints[pointType].X < Manager.Canvas.Chart.StartTime.ToOADate())
                ControlPoints[pointType] = new ObjectPoint(Manager.Canvas.Chart.StartTime.ToOADate(), ControlPoints[pointType].Y);
        }

        public override void Draw(Graphics g)
        {
            // Clamping before base.Draw makes this frame already use the corrected point.
            if (InMove)
                FixControlPoints();           
            base.Draw(g);          
        }

        public override ObjectInit[] RegObject()
        {
            return new ObjectInit[1] { 
                new ObjectInit("Fibonacci Line", typeof(TickerFibonacciBase), "InitFibo", "Circle", "FibLine") 
            };
        }
    }
}
