/*
 * Draws text inside a circle anchored at one control point, and defines two registrable variants:
 * a free-text circle and circles preset to the letters A to D. The circle's size is the larger
 * side of the measured text, with Width/2 as a floor. Hit testing and bounds repeat this sizing
 * with the text size cached by the last Draw.
 */
using System.Drawing;
using System.Drawing.Drawing2D;
namespace RalreVel.TickerDrawing
{
    public class CircleTextBase : TickerTextBase
    {
        /// <summary>
        /// The circle's minimum size is half this value, by integer division, so the default 60
        /// gives 30.
        /// </summary>
        public int Width { get; set; }
        public override int ControlPointNum
        {
            get
            {
                return 1;
            }
        }
        public override int InitNum
        {
            get
            {
                return 1;
            }
        }
        public CircleTextBase()
            : base()
        {

            ControlPoints = new ObjectPoint[ControlPointNum];
            ObjectFont = new FontMapper("Tahoma", 14);
            ObjectFont.TextBrush = new BrushMapper(Color.Black);
            Brush = new BrushMapper(Color.Black);
            Brush.Alpha = 100;
            Width = 60;
        }
        public override bool InObject(int X, int Y)
        {
            PointF p = ToPointF(ControlPoints[0]);

            Pen pen = LinePen.GetPen();

            // Uses textSize from the last Draw. Before any Draw it is empty, so the circle falls
            // back to Width/2.
            float sz = textSize.Width > textSize.Height ? textSize.Width : textSize.Height;
            if (sz * 2 < Width)
                sz = Width / 2;
            GraphicsPath gfxpath=new GraphicsPath();
            // The control point is the top-left corner of the circle's bounding square, not its
            // centre.
            gfxpath.AddEllipse(new RectangleF(p, new SizeF(sz,sz)));
            bool hit = gfxpath.IsVisible(new Point(X, Y));
            gfxpath.Dispose();
            return hit;
           
           
        }
        public override RectangleF GetMaxRect()
        {
            PointF p = ToPointF(ControlPoints[0]);


            float sz = textSize.Width > textSize.Height ? textSize.Width : textSize.Height;
            if (sz * 2 < Width)
                sz = Width / 2;

            // Pads 15 to the left and above, and 5 to the right and below the circle.
            return new RectangleF(new PointF(p.X - 15, p.Y - 15), new SizeF(sz +20, sz + 20));
        }
        public override void Draw(Graphics g)
        {
            base.Draw(g);
            PointF p = ToPointF(ControlPoints[0]);
            int alpha = 0;
            // The fill uses the brush's alpha only for styles other than Solid. A Solid style
            // leaves the fill fully transparent.
            if (this.Brush.BrushStyle != BrushMapperStyle.Solid)
                alpha = Brush.Alpha;
            else
                alpha = 0;
            Color color = Color.FromArgb(alpha, Brush.Color.R, Brush.Color.G, Brush.Color.B);

            string s = GetEvalutedText(ControlPoints[0]);
            textSize = ObjectFont.Measure(g, s);
             // Text 20x22 gives 22, and because 44 is less than 60 it is raised to 30.
             float sz = textSize.Width > textSize.Height ? textSize.Width : textSize.Height;
             if (sz * 2 < Width)
                 sz = Width / 2;
            Pen pen = LinePen.GetPen();

            // Centre alignment places the text in the middle of the circle's square.
            ObjectFont.LineAlignment = StringAlignment.Center;
            ObjectFont.Alignment = StringAlignment.Center;
            g.FillEllipse(new SolidBrush(color), new RectangleF(p, new SizeF(sz, sz)));
            g.DrawEllipse(pen, new RectangleF(p, new SizeF(sz, sz)));

            
            ObjectFont.DrawString(s,g, new RectangleF(p, new SizeF(sz, sz)));
        }
    }
    public class CustomCircleTextObject : CircleTextBase
    {
        private bool DrawTextVerticaly { get; set; }
        public CustomCircleTextObject()
            : base()
        {

            Brush = new BrushMapper(Color.FromArgb(204, 149, 40));
            Brush.Alpha = 100;
        }
        public override ObjectInit[] RegObject()
        {
            return new ObjectInit[]{new ObjectInit("CustomText", typeof(CustomCircleTextObject), "InitText", "Circle", "CircleM")};
        }




    }
    public class LettersCircleObject : CircleTextBase
    {
        private bool DrawTextVerticaly { get; set; }
        public LettersCircleObject()
            : base()
        {

            Brush = new BrushMapper(Color.FromArgb(40, 204, 149));
            Brush.Alpha = 100;
        }
        /// <summary>
        /// Each letter initializer resets the single point through InitText and then presets the
        /// text.
        /// </summary>
        public void InitLetterA()
        {
            XInitText("A");
        }
        public void InitLetterB()
        {
            XInitText("B");
        }
        public void InitLetterC()
        {
            XInitText("C");
        }
        public void InitLetterD()
        {
            XInitText("D");
        }
        public override ObjectInit[] RegObject()
        {
            // Four entries register the same type and differ only in their initializer, so each
            // letter appears as its own tool.
            return new ObjectInit[] {   new ObjectInit("LetterA", typeof(LettersCircleObject), "InitLetterA", "Circle", "CircleM"),
                                        new ObjectInit("LetterB", typeof(LettersCircleObject), "InitLetterB", "Circle", "CircleM"),
                                        new ObjectInit("LetterC", typeof(LettersCircleObject), "InitLetterC", "Circle", "CircleM"),
                                        new ObjectInit("LetterD", typeof(LettersCircleObject), "InitLetterD", "Circle", "CircleM")  };
        }
    }
}
