/*
 * Draws and hit-tests a five-point chart pattern whose points are labelled X, A, B, C and D, on
 * top of PercentHarmonicsBase, which supplies the control points, pens, brush, labels and
 * percentage text. Draw fills the triangles on points 0-1-2 and 2-3-4 and joins points 1-3 and 0-4
 * with thin dashed lines. It then adds labels and percentages, skipping each part while its point
 * still equals point 0. InObject tests clicks against the outlines of three triangles and the 0-4
 * line, and RegObject registers the type as XABCDPattern.
 */
using System;

using System.Drawing;
using System.Drawing.Drawing2D;

using System.Windows.Forms;

using RalreVel.TickerForm;

namespace RalreVel.TickerDrawing
{
    public class XABCDPatternObject : PercentHarmonicsBase
    {
        #region Init
        /// <summary>
        /// One control point per letter. Draw and InObject index ControlPoints[0] through [4], so
        /// this value must stay at least 5.
        /// </summary>
        public override int ControlPointNum
        {
            get { return 5; }
        }

        public override int InitNum
        {
            get { return 5; }
        }

        public XABCDPatternObject() : base() { }
        #endregion

        #region Object func
        /// <summary>
        /// A click counts if it lies on the outline of triangles 0-1-2, 1-2-3 or 2-3-4 or on the
        /// 0-4 line, widened by MeasurementPen, or if IsClickOnHighlight accepts it.
        /// </summary>
        public override bool InObject(int X, int Y)
        {
            GraphicsPath gp = new GraphicsPath();

            PointF a = ToPointF(ControlPoints[0]);
            PointF b = ToPointF(ControlPoints[1]);
            PointF c = ToPointF(ControlPoints[2]);
            PointF d = ToPointF(ControlPoints[3]);
            PointF e = ToPointF(ControlPoints[4]);

            Pen p = LinePen.GetPen();

            gp.AddPolygon(new PointF[] { a, b, c});
            gp.AddPolygon(new PointF[] { b, c, d });
            gp.AddPolygon(new PointF[] { c, d, e});
            gp.AddLine(a, e);
            bool ret =  gp.IsOutlineVisible(new Point(X, Y), MeasurementPen);

            gp.Dispose();
            return ret || IsClickOnHighlight(X, Y);
        }

        public override void Draw(Graphics g)
        {
            // Base drawing runs first, so everything below paints over it.
            base.Draw(g);
             PointF A = ToPointF(ControlPoints[0]);
             PointF B = ToPointF(ControlPoints[1]);
             PointF C = ToPointF(ControlPoints[2]);
             PointF D = ToPointF(ControlPoints[3]);
             PointF E = ToPointF(ControlPoints[4]);

             Pen pen = LinePen.GetPen();
             // The dash style and 0.5 width are applied to a clone, leaving LinePen's pen as
             // returned.
             Pen dashPen = (Pen)pen.Clone();
             dashPen.DashStyle = DashStyle.Dash;
             dashPen.Width = 0.5F;

             Color TransparentBrushColor = Color.FromArgb((Brush.BrushStyle == BrushMapperStyle.Hollow) ? 0 : Brush.Alpha, Brush.Color.R, Brush.Color.G, Brush.Color.B);
            
           

            g.DrawLine(dashPen, B, D);

            // The triangle on points 2-3-4 (B, C, D) is filled and outlined unconditionally.
            g.FillPolygon(Brush.GetBrush(), new PointF[] { C, D, E });
            g.DrawPolygon(pen, new PointF[] { C, D, E });

            g.DrawLine(dashPen, A, E);
            // Each later part appears only once its point differs from point 0, compared as screen
            // positions.
            if (!A.Equals(B))
            {
                g.FillPolygon(Brush.GetBrush(), new PointF[] { A, B, C });
                g.DrawPolygon(pen, new PointF[] { A, B, C });
                g.DrawLine(pen, A, B);
                // The X and A labels each receive the other end of the X-A leg as their second
                // argument.
                DrawLable(g, "X", A, B);
                DrawLable(g, "A", B, A);
            }
            if(!A.Equals(C))
            {
                DrawLable(g, "B", C);
                // DrawPercentage receives three control points plus the screen ends of the leg it
                // annotates, here X to B.
                DrawPercentage(g, ControlPoints[0], ControlPoints[1], ControlPoints[2], A, C);
            }
            if (!A.Equals(D))
            {
                DrawLable(g, "C", D, E);
                DrawPercentage(g, ControlPoints[1], ControlPoints[2], ControlPoints[3], B, D);
            }
            if (!A.Equals(E))
            {
                DrawLable(g, "D", E, D);
                DrawPercentage(g, ControlPoints[2], ControlPoints[3], ControlPoints[4], C, E);
                // A second percentage is drawn on the X-D leg, from points X, A and D.
                DrawPercentage(g, ControlPoints[0], ControlPoints[1], ControlPoints[4], A, E);
            }
        }
         #endregion
        #region Register
        /// <summary>
        /// Registers one entry: the name XABCDPattern for this type, with three further strings
        /// passed to ObjectInit as they are.
        /// </summary>
        public override ObjectInit[] RegObject()
        {
            ObjectInit[] ret = new ObjectInit[1];
            ret[0] = new ObjectInit("XABCDPattern", typeof(XABCDPatternObject), "InitPattern", "Patterns", "CircleM");
            return ret;
        }
        #endregion
    }
}
