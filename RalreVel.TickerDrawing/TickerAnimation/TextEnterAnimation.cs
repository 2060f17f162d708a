/*
 * Reveals a fixed message one character per frame at the object's control point. Update slices the
 * message by frame index, and Draw paints that slice.
 */
using System.Drawing;
using System.Drawing.Drawing2D;

namespace RalreVel.TickerDrawing.TickerAnimation
{
    public class TextEnterAnimation : AnimatedObject
    {
        private string message = "I'm Here And I Feel Good";
        private string view = "";

        public TextEnterAnimation()
        {
            ControlPoints = new ObjectPoint[ControlPointNum];
            LinePen = new PenMapper(Color.Red, 4);
        }

        public void InitObject()
        {
            InitPoints = new PointF[1] { new PointF(1, 1) };
            ControlPoints = new ObjectPoint[1];
        }

        public override RectangleF GetMaxRect()
        {
            PointF point = ToPointF(ControlPoints[0]);
            return new RectangleF(new PointF(point.X - 10, point.Y - 10), new SizeF(400f, 125));
        }

        protected override void Update(int deltaTime, int freamIndex)
        {
            // The engine passes frame indices from 0 to FreamsCount, so with FreamsCount equal to
            // the message length the substring goes from empty to the whole text.
            view = message.Substring(0, freamIndex);
        }

        protected override void BeforeAnimationStart()
        {
            Duration = 1000;
            // Loop keeps its default of false, so the engine removes this animation after one pass
            // and the full message stays displayed.
            FreamsCount = message.Length;
        }

        protected override void AfterAnimationEnd()
        {
            
        }

        public override void Draw(Graphics g)
        {
            base.Draw(g);
            // A new 12-point font is created on every call to draw the current slice in red at the
            // control point.
            g.DrawString(view, new System.Drawing.Font("Arial", 12), Brushes.Red, ToPointF(ControlPoints[0]));
        }

        public override ObjectInit[] RegObject()
        {
            ObjectInit[] res = new ObjectInit[1];
            res[0] = new ObjectInit("TextEnterAnimation", typeof(TextEnterAnimation), "InitObject", "Patterns", "CircleM");
            return res;
        }
    }
}
