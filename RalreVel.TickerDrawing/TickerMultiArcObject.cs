/*
 * Draws concentric half-circles around the first control point. The outermost radius equals the
 * distance to the second point, and the inner radii are fixed fractions of it. Each level has its
 * own pen. A level whose pen width is zero is neither filled nor outlined, and is skipped when
 * finding the inner edge of the next band. Draw records the bounding rectangles of the visible
 * arcs, and InObject tests clicks against them, so hit testing follows the last Draw.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
namespace RalreVel.TickerDrawing
{
    public class TickerMultiArcObject : MultiLevelObjectsBase
    {
        /// <summary>
        /// Refilled on each Draw and read by InObject.
        /// </summary>
        List<RectangleF> drawinRects = new List<RectangleF>();
        public TickerMultiArcObject()
        {

            LinePen = new PenMapper(Color.FromArgb(100, 100, 100), 1);
            LinePen.DashStyle = DashStyle.Dash;
            // Radius fractions from the inside out, paired by index with pens. Pens must be at
            // least as long as split, because Draw indexes pens by split's index.
            split = new float[] {0.05f,
                0.09f,0.12f,0.15f,0.18f,0.24f,
                0.45f,0.63f,0.8f,0.9f,1f};
                     pens = new PenMapper[]{ 
                new PenMapper(Color.FromArgb(245,40,40),1),
                new PenMapper(Color.FromArgb(149,204,40),1),
                new PenMapper(Color.FromArgb(40,204,40),1),
                new PenMapper(Color.FromArgb(40,204,149),1),
                new PenMapper(Color.FromArgb(40,149,204),1),
                new PenMapper(Color.FromArgb(128,128,128),1),
                new PenMapper(Color.FromArgb(40,40,204),1),
                new PenMapper(Color.FromArgb(204,40,40),1),
                new PenMapper(Color.FromArgb(149,40,204),1),
                new PenMapper(Color.FromArgb(204,40,149),1),
                new PenMapper(Color.FromArgb(204,40,149),1)};
        }
        /// <summary>
        /// A click hits when it is within 2 of the centre line, on any recorded arc with a
        /// tolerance 3 wide, or on the highlight.
        /// </summary>
        public override bool InObject(int X, int Y)
        {
            PointF p = ToPointF(ControlPoints[0]);
            PointF p2 = ToPointF(ControlPoints[1]);
            if (InLineSegment(X, Y, p, p2,2))
                return true;
            float angle = 0;
            // Uses the same orientation rule as Draw.
            if (p2.Y < p.Y)
                angle = 180;

            GraphicsPath path = new GraphicsPath();
            foreach (RectangleF rect in drawinRects)
                path.AddArc(rect, angle, 180);
            bool hit= path.IsOutlineVisible(new Point(X,Y),new Pen(Brushes.Green,3));
            path.Dispose();
            return hit||IsClickOnHighlight(X,Y);
        }
        public override RectangleF GetMaxRect()
        {
          
              PointF p = ToPointF(ControlPoints[0]);
              PointF p2 = ToPointF(ControlPoints[1]);
              float dist = (float)Dist(p, p2);

              // The square extends twice the radius on each side of the centre.
              dist *= 2;

              return new RectangleF(p.X - dist, p.Y - dist, dist * 2, dist * 2);
        }
        public override void Draw(Graphics g)
        {
            base.Draw(g);
            PointF p = ToPointF(ControlPoints[0]);
            PointF p2 = ToPointF(ControlPoints[1]);
            float dist = (float)Dist(p, p2);
            Pen pen = LinePen.GetPen();
            float angle = 0;
            // In screen coordinates, angle 0 with a sweep of 180 covers the lower half. When p2 is
            // above p, the arcs flip to the upper half, so they always open toward p2.
            if (p2.Y < p.Y)
                angle = 180;
            drawinRects.Clear();
            // A distance of zero draws only the centre line.
            if (dist > 0)
            {
                for (int i = 0; i < split.Length; i++)
                {
                    float curSplit = split[i];
                    try
                    {
                        if (i != 0)
                        {
                            GraphicsPath gp = new GraphicsPath();
                            float prevSplit = split[i - 1];
                            // Searches back to the nearest level with a visible pen, so a band
                            // stretches across hidden levels. If none is found, the fraction of
                            // the immediately preceding level is kept.
                            for (int j = i - 1; j > -1; j--)
                            {
                                if (pens[j].Width != 0)
                                {
                                    prevSplit = split[j];
                                    break;
                                }
                            }
                            // With dist 100 and fractions 0.18 and 0.24, for example, the arcs
                            // have radii 18 and 24 and the region between them is filled.
                            gp.AddArc(new RectangleF(p.X - (dist * prevSplit), p.Y - (dist * prevSplit), dist * 2 * prevSplit, dist * 2 * prevSplit), angle, 180);
                            gp.AddArc(new RectangleF(p.X - (dist * curSplit), p.Y - (dist * curSplit), dist * 2 * curSplit, dist * 2 * curSplit), angle, 180);
                            // The fill alpha is Transparet for visible levels and 0 for hidden
                            // ones.
                            g.FillPath(new SolidBrush(
                                Color.FromArgb(Transparet * (pens[i].Width == 0 ? 0 : 1), pens[i].Color.R, pens[i].Color.G, pens[i].Color.B)), gp);
                            gp.Dispose();
                        }
                        else
                        {
                            // The innermost level is a filled half-disc rather than a band.
                            if (pens[i].Width > 0)
                            g.FillPie(new SolidBrush(
                                Color.FromArgb(Transparet, pens[i].Color.R, pens[i].Color.G, pens[i].Color.B)), p.X - (dist * curSplit), p.Y - (dist * curSplit), dist * 2 * curSplit, dist * 2 * curSplit, angle, 180);
                        }
                    }
                    catch (Exception)
                    {
                    }
                    // Only visible levels are outlined and recorded for hit testing.
                    if (pens[i].Width != 0)
                    {
                        drawinRects.Add(new RectangleF(p.X - (dist * curSplit), p.Y - (dist * curSplit), dist * 2 * curSplit, dist * 2 * curSplit));
                        g.DrawArc(pens[i].GetPen(), new RectangleF(p.X - (dist * curSplit), p.Y - (dist * curSplit), dist * 2 * curSplit, dist * 2 * curSplit), angle, 180);
                    }
                }
            }
            // The line from the centre to p2 uses the object's own main pen.
            if (LinePen.Width > 0)
                g.DrawLine(LinePen.GetPen(), p, p2);
        }
        public override ObjectInit[] RegObject()
        {
            return new ObjectInit[]{new ObjectInit("Multi Arc", typeof(TickerMultiArcObject), null,"Circle","CircleM")};
        }
    }
}
