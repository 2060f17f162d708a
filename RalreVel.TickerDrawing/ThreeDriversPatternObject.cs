/*
 * Draws a seven-point pattern as a polyline of six legs. Dashed lines join the second and fourth
 * points and the fourth and sixth points, each labelled by DrawPercentage. Hit testing uses the
 * same polyline, and GetMaxRect pads the bounding box of the points. A leg is drawn only once its
 * later point differs from the first point, so legs whose points still coincide with the first
 * point stay hidden.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Text;
namespace RalreVel.TickerDrawing
{
    public class ThreeDriversPatternObject : PercentHarmonicsBase
    {
        public override int ControlPointNum
        {
            get
            {
                return 7;
            }
        }
        public override int InitNum
        {
            get
            {
               return 7;
           }
        }
        private BrushMapper Brush {get;set;}
        private bool Labels { get; set; }
        private bool Price { get; set; }
        public ThreeDriversPatternObject():base()
        {
            ControlPoints = new ObjectPoint[ControlPointNum];
            ObjectFont=new FontMapper("Tohama",8);
            ObjectFont.TextBrush.Color=Color.White;
        }

        /// <summary>
        /// A click hits when it falls on the polyline through all seven points within the width of
        /// MeasurementPen, or on the selection highlight.
        /// </summary>
        public override bool InObject(int X, int Y)
        {
            GraphicsPath gfxpath = new GraphicsPath();
            Pen pen = LinePen.GetPen();
            gfxpath.AddLines(this.ToPoints(ControlPoints));
            bool hit = gfxpath.IsOutlineVisible(new Point(X, Y), MeasurementPen);
            gfxpath.Dispose();
            return hit||IsClickOnHighlight(X,Y);
        }
        /// <summary>
        /// Bounding box of all control points with a 10-pixel margin on each side. X values from
        /// 100 to 300, for example, give X 90 and width 220.
        /// </summary>
        public override RectangleF GetMaxRect()
        {
            float maxx = float.MinValue;
            float minx = float.MaxValue;
            float maxy = float.MinValue;
            float miny = float.MaxValue;
            for (int i = 0; i < ControlPoints.Length; i++)
            {
                PointF p = this.ToPointF(ControlPoints[i]);
                if (p.Y > maxy)
                    maxy = p.Y;
                if (p.Y < miny)
                    miny = p.Y;
                if (p.X > maxx)
                    maxx = p.X;
                if (p.X < minx)
                    minx = p.X;
            }
            return new RectangleF(minx-10, miny-10, Math.Abs(maxx-minx)+20, Math.Abs(maxy-miny)+20);
        }
        public override void Draw(Graphics g)
        {
            base.Draw(g);
            PointF p1 = ToPointF(ControlPoints[0]);
            PointF p2 = ToPointF(ControlPoints[1]);
            PointF p3 = ToPointF(ControlPoints[2]);
            PointF p4 = ToPointF(ControlPoints[3]);
            PointF p5 = ToPointF(ControlPoints[4]);
            PointF p6 = ToPointF(ControlPoints[5]);
            PointF p7 = ToPointF(ControlPoints[6]);
            Pen pen = LinePen.GetPen();
            // The pen is cloned so the dash style and 0.5 width change only the copy used for the
            // connecting lines.
            Pen dashpen = (Pen)pen.Clone();
            dashpen.DashStyle = DashStyle.Dash;
            dashpen.Width = 0.5f;

            // Each test compares the leg's end point with p1, not with the previous point; the
            // p2-p3 leg, for example, waits on p3.
            if (!(p1.Equals(p2)))
                g.DrawLine(pen, p1, p2);
            if (!(p1.Equals(p3)))
                g.DrawLine(pen, p2, p3);
            // Once p4 differs from p1, the third leg, the dashed p2-p4 line and its percentage
            // label are drawn from control points 1 to 3.
            if (!(p1.Equals(p4)))
            {
                g.DrawLine(pen, p3, p4);
                g.DrawLine(dashpen, p2, p4);
                DrawPercentage(g, ControlPoints[1], ControlPoints[2], ControlPoints[3], p2, p4, LinePen.Color);
            }
            if (!(p1.Equals(p5)))
                g.DrawLine(pen, p4, p5);
            // The p6 case mirrors the p4 one, using control points 3 to 5 for the second
            // percentage label.
            if (!(p1.Equals(p6)))
            {
                g.DrawLine(pen, p5, p6);
                g.DrawLine(dashpen, p4, p6);
                DrawPercentage(g, ControlPoints[3], ControlPoints[4], ControlPoints[5], p4, p6, LinePen.Color);
            }
            if (!(p1.Equals(p7)))
                g.DrawLine(pen, p6, p7);

          

        }
        public override ObjectInit[] RegObject()
        {
            return new ObjectInit[]{new ObjectInit("3DriversPattern", typeof(ThreeDriversPatternObject), "InitPattern", "Patterns", "CircleM")};
        }
    }
}
