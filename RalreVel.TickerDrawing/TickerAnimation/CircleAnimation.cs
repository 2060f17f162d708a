/*
 * Animates a semicircular gradient fill and an arc that grow together to a full circle, then
 * repeat. The shared engine passes frame indices to Update, which turns them into a sweep angle
 * that Draw reads.
 */
using System.Drawing;
using System.Drawing.Drawing2D;

namespace RalreVel.TickerDrawing.TickerAnimation
{
    public class CircleAnimation : AnimatedObject
    {
        private float sweepAngle;

        public CircleAnimation()
        {
            ControlPoints = new ObjectPoint[ControlPointNum];
            LinePen = new PenMapper(Color.Red, 4);
        }
        private string message = "";

        public void InitObject()
        {
            InitPoints = new PointF[1] { new PointF(1, 1) };
            ControlPoints = new ObjectPoint[1];
        }

        public override RectangleF GetMaxRect()
        {
            PointF point = ToPointF(ControlPoints[0]);
            // Starts 10 px above and to the left of the 100×100 arc box, so the redraw area covers
            // the whole figure.
            return new RectangleF(new PointF(point.X - 10, point.Y - 10), new SizeF(125f, 125));
        }

        /// <summary>
        /// The engine calls this at every (re)start, so the sweep resets to 0 each cycle. Looping
        /// keeps the animation registered.
        /// </summary>
        protected override void BeforeAnimationStart()
        {
            Duration = 1000;
            FreamsCount = 18;
            sweepAngle = 0;
            Loop = true;
        }

        protected override void AfterAnimationEnd()
        {
        }

        protected override void Update(int deltaTime, int freamIndex)
        {
            // 18 frames at 20 degrees each reach 360 at the final frame index.
            sweepAngle = freamIndex * 20;
        }

        public override void Draw(Graphics g)
        {
            base.Draw(g);
            PointF point = ToPointF(ControlPoints[0]);
            GraphicsPath path = new GraphicsPath();
            // Filling an open arc path fills the region between the arc and its chord. The
            // gradient runs across the 100×100 box from translucent green to translucent red.
            path.AddArc(new RectangleF(point.X, point.Y, 100, 100), 0, sweepAngle);
            LinearGradientBrush b1 = new LinearGradientBrush(point, new PointF(point.X + 100, point.Y + 100), Color.FromArgb(100, 0, 255, 0), Color.FromArgb(100, 255, 0, 0));
            g.FillPath(b1, path);
            path.Dispose();
            // The outline starts at 180 degrees, opposite the filled arc's 0-degree start, with
            // the same sweep.
            g.DrawArc(Pens.Red, new RectangleF(point.X, point.Y, 100, 100), 180, sweepAngle);
        }

        public override ObjectInit[] RegObject()
        {
            ObjectInit[] res = new ObjectInit[1];
            res[0] = new ObjectInit("CircleAnimation", typeof(CircleAnimation), "InitObject", "Patterns", "CircleM");
            return res;
        }
    }
}
