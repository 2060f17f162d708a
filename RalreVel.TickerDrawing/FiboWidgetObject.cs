/*
 * Draws a set of concentric arc bands from three control points: the first is the centre, and the
 * second and third mark the two arms that each level fraction is measured along. On each Draw the
 * third point is snapped so that it sits at the same length as the first arm, either straight left
 * of or straight below the centre. The snapped position is written back into the chart-value
 * control point. OldP2 and OldP3 keep the screen positions from the last pass so the snap runs
 * only when the second point has moved.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;

namespace RalreVel.TickerDrawing
{

    public class FiboWidgetObject : MultiLevelObjectsBase
    {
        public override int InitNum
        {
            get { return 3; }
        }

        public override int ControlPointNum
        {
            get
            {
                return 3;
            }
        }

        bool isFirst;

        /// <summary>
        /// Screen positions of the second and third control points from the previous Draw; both
        /// being Empty means no pass has stored them yet.
        /// </summary>
        PointF OldP2 = PointF.Empty;
        PointF OldP3 = PointF.Empty;

        public FiboWidgetObject()
        {
            Transparet = 30;
        }

        public void InitFibo()
        {
            // Draw indexes pens[i] for every split[i], so both arrays must keep the same length;
            // RegObject names this method as the initialiser.
            split = new float[] { 0, 0.236f, 0.382f, 0.5f, 0.618f, 0.764f, 1 };
            pens = new PenMapper[7];
            pens[0] = new PenMapper(Color.FromArgb(245, 40, 40), 1);
            pens[1] = new PenMapper(Color.FromArgb(149, 204, 40), 1);
            pens[2] = new PenMapper(Color.FromArgb(40, 204, 40), 1);
            pens[3] = new PenMapper(Color.FromArgb(40, 204, 149), 1);
            pens[4] = new PenMapper(Color.FromArgb(40, 149, 204), 1);
            pens[5] = new PenMapper(Color.FromArgb(128, 128, 128), 1);
            pens[6] = new PenMapper(Color.FromArgb(40, 40, 204), 1);
        }

        public override void Draw(Graphics g)
        {
            base.Draw(g);
            PointF start = ToPointF(ControlPoints[0]);
            PointF end = ToPointF(ControlPoints[1]);
            PointF end2 = ToPointF(ControlPoints[2]);
            // While the third point still coincides with the centre, only the first arm is drawn.
            if (start.Equals(end2))
            {
                g.DrawLine(LinePen.GetPen(), start, end);
                return;
            }

            if (OldP2.IsEmpty && OldP3.IsEmpty)
            {
                OldP2 = end;
                OldP3 = end2;
            }

            // Snap example: start (100,100), end (160,120) gives deltaX 60 and deltaY 20, so the
            // length is 60. end2 at (110,180) is farther vertically than horizontally, so end2.Y
            // becomes 160.
            if (!OldP2.Equals(end))
            {
                float deltaX = end.X - start.X;
                float deltaY = end.Y - start.Y;
                if (Math.Abs(deltaY) > Math.Abs(deltaX))
                {
                    if (Math.Abs(start.X - end2.X) > Math.Abs(end2.Y - start.Y))
                    {

                        end2.X = start.X - Math.Abs(deltaY);
                    }
                    else
                    {
                        end2.Y = start.Y + Math.Abs(deltaY);
                    }
                }
                else
                {
                    if (Math.Abs(start.X - end2.X) > Math.Abs(end2.Y - start.Y))
                    {

                        end2.X = start.X - Math.Abs(deltaX);
                    }
                    else
                    {
                        end2.Y = start.Y + Math.Abs(deltaX);
                    }
                }



                OldP3 = end2;
                // Converts the snapped pixel back to chart values: X is the DATE value at the
                // cursor position under the pixel, and Y is the axis value.
                FormulaHitInfo hitInfo = Manager.Canvas.Chart.GetHitInfo(end2.X, end2.Y);
                ControlPoints[2].X = Manager.Canvas.Chart.DataProvider["DATE"][hitInfo.CursorPos];
                ControlPoints[2].Y = Area.AxisY.GetValueFromY(end2.Y);


            }
            OldP2 = end;
            OldP3 = end2;

            g.DrawLine(LinePen.GetPen(), start, end);
            g.DrawLine(LinePen.GetPen(), start, end2);

            PointF last1 = PointF.Empty;
            PointF last2 = PointF.Empty;

            float prevRadius = 0;

            // With both arms equal there is no band to draw, so only the two lines are shown.
            if (end.Equals(end2))
                return;

            for (int i = 0; i < split.Length; i++)
            {
                PointF p1 = new PointF(
                    start.X + (end.X - start.X) * split[i],
                    start.Y + (end.Y - start.Y) * split[i]
                );
                PointF p2 = new PointF(
                    start.X + (end2.X - start.X) * split[i],
                    start.Y + (end2.Y - start.Y) * split[i]
                 );
                // The radius is the longer of the two arm points. For example, at split 0.5 with
                // start (100,100), end (160,120) and end2 (110,160), p1 is (130,110) at about 31.6
                // and p2 is (105,130) at about 30.4, so 31.6 is used.
                float radius = Dist(start, p1) > Dist(start, p2) ? (float)Dist(start, p1) : (float)Dist(start, p2);
                if (i > 0)
                {
                    // Closes a band between the previous arc and this one and fills it with this
                    // level's colour at Transparet alpha. A zero radius is replaced by 1, and the
                    // orientation flag is computed the same way as for the stroked arc so the fill
                    // edges match it.
                    GraphicsPath path = new GraphicsPath();

                    GraphicsUtil.AddArc(path, last1, last2, prevRadius == 0 ? 1 : prevRadius,
                        last1.Y < start.Y || last2.X < last1.X);
                    path.AddLine(last2, p2);
                    GraphicsUtil.AddArc(path, p1, p2, radius == 0 ? 1 : radius,
                        p1.Y < start.Y || p2.X < p1.X);
                    path.AddLine(p1, last1);

                    g.FillPath(
                        new SolidBrush(
                            Color.FromArgb(this.Transparet,
                            pens[i].Color.R,
                            pens[i].Color.G,
                            pens[i].Color.B)
                        ), path);
                    path.Dispose();


                }
                GraphicsUtil.DrawArc(g, pens[i].GetPen(), p1, p2, radius == 0 ? 1 : radius,
                    p1.Y < start.Y || p2.X < p1.X);
                last2 = p2;
                last1 = p1;
                prevRadius = radius;
            }
        }

        /// <summary>
        /// Registers the widget with the object manager.
        /// </summary>
        public override ObjectInit[] RegObject()
        {
            return new ObjectInit[]{
                new ObjectInit("Fibo Widget", typeof(FiboWidgetObject),
                    "InitFibo","Circle","FibLine")
                };
        }
    }
}
