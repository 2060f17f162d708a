/*
 * Plays a one-shot figure of half-circle arcs whose start angle advances 5 degrees per frame.
 * Update moves the angle, and each Draw appends an arc at that angle to a path that keeps every
 * arc added since the last restart.
 */
using System.Drawing;
using System.Drawing.Drawing2D;

namespace RalreVel.TickerDrawing.TickerAnimation
{
    public class GraphDrawAnimation : AnimatedObject
    {
        private float startAngle;

        public GraphDrawAnimation()
        {
            ControlPoints = new ObjectPoint[ControlPointNum];
            LinePen = new PenMapper(Color.Red, 4);
        }

        public void InitObject()
        {
            InitPoints = new PointF[1] { new PointF(1, 1) };
            ControlPoints = new ObjectPoint[ControlPointNum];
        }

        public override RectangleF GetMaxRect()
        {
            PointF point = ToPointF(ControlPoints[0]);
            return new RectangleF(new PointF(point.X - 10, point.Y - 10), new SizeF(330f, 330));
        }

        protected override void BeforeAnimationStart()
        {
            Duration = 10000;
            increase = 5;
            // 360 / 5 gives 72 frames, so the start angle turns one full revolution. Loop is
            // false, so the engine drops this animation after the last frame.
            FreamsCount = 360 / increase;
            startAngle = 0;
            // A fresh path on each start clears the arcs from the previous run.
            path = new GraphicsPath();
            Loop = false;
        }

        protected override void AfterAnimationEnd()
        {
            
        }

        /// <summary>
        /// Degrees added per Update; BeforeAnimationStart overrides the initial 10 with 5.
        /// </summary>
        private int increase = 10;
        private GraphicsPath path = new GraphicsPath();

        protected override void Update(int deltaTime, int freamIndex)
        {
            startAngle += increase;
        }

        public override void Draw(Graphics g)
        {
            base.Draw(g);
            PointF point = ToPointF(ControlPoints[0]); 
                        
            // Appends a 180-degree arc on each call, including repaints between frames, so the
            // figure keeps building up on the path.
            path.AddArc(new RectangleF(point.X, point.Y, 300, 300), startAngle, 180);
            g.DrawPath(LinePen.GetPen(), path);
        }

        public override ObjectInit[] RegObject()
        {
            ObjectInit[] res = new ObjectInit[1];
            res[0] = new ObjectInit("GraphAnimation", typeof(GraphDrawAnimation), "InitObject", "Patterns", "CircleM");
            return res;
        }
    }
}
