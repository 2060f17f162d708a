/*
 * Draws a Fibonacci time cycle: a dashed segment between two control points, plus full-height
 * vertical lines at Fibonacci multiples of their horizontal gap, each labelled with its multiple.
 * Draw and InObject compute the same x positions from `split` and the gap. InitFibo must supply
 * `split` and a matching `pens` array before Draw indexes both by level.
 */
using System.Drawing;
using System.Drawing.Drawing2D;

namespace RalreVel.TickerDrawing
{
    public class FiboCycleObject : MultiLevelObjectsBase
    {
        public bool AllowFontFullEdit
        {
            get { return true; }
        }

        public override int ControlPointNum
        {
            get { return 2; }
        }

        public override int InitNum
        {
            get { return 2; }
        }

        public FontMapper ObjectFont { get; set; }
        private int Transparet { get; set; }

        public FiboCycleObject()
        {
            LinePen = new PenMapper(Color.Gray, 1);
            LinePen.DashStyle = DashStyle.Dash;
            ObjectFont = new FontMapper("Arial", 9);
            ObjectFont.TextBrush = new BrushMapper(Color.FromArgb(204, 40, 40));
        }

        /// <summary>
        /// Hit order is the base segment first, then each vertical line within 7 pixels, and
        /// finally the base class highlight check.
        /// </summary>
        public override bool InObject(int X, int Y)
        {
            PointF point1 = ToPointF(ControlPoints[0]);
            PointF point2 = ToPointF(ControlPoints[1]);

            if (InLineSegment(X, Y, point1, point2, 7))
            {
                return true;
            }
                        
            float dx = (point2.X - point1.X);            
            float y1 = 0;
            float y2 = Area.Rect.Height;
            

            for (int i = 0;i<split.Length; i++)
            {
                // Each fraction is scaled by 100 to get the multiple. With a gap of 4 px, 0.13
                // becomes 13 and its line sits at point1.X + 52.
                float val = split[i] * 100;
                float x =  point1.X + val * dx;

                if (InLineSegment(X, Y, new PointF(x, y1), new PointF(x, y2), 7))
                {
                    return true;
                }
            }
            return IsClickOnHighlight(X, Y);
        }

        public void InitFibo()
        {
            // After scaling these give 0, 1, 2, 3, 5, 8, 13, 21, 34, 55, 89, 144 and 233. The pens
            // array below has the same 13 entries.
            split = new float[] { 0f, 0.01f, 0.02f, 0.03f, 0.05f, 0.08f, 0.13f, 0.21f, 0.34f, 0.55f, 0.89f, 1.44f, 2.33f };

            pens = new PenMapper[13];
            for (int i = 0; i < pens.Length; i++)
            {
                pens[i] = new PenMapper(Color.FromArgb(75, 105, 115), 2);
            }
        }

        public override RectangleF GetMaxRect()
        {
            return Area.Rect;
        }

        public override void Draw(Graphics g)
        {
            base.Draw(g);


            PointF point1 = ToPointF(ControlPoints[0]);
            PointF point2 = ToPointF(ControlPoints[1]);
            g.DrawLine(LinePen.GetPen(), point1, point2);
           
            float dx = (point2.X - point1.X);
            float y1 = 0;
            float y2 = Area.Rect.Height;

            for (int i = 0; i < split.Length; i++)
            {
                float val = split[i] * 100;
                float x = point1.X + val * dx;

                g.DrawLine(pens[i].GetPen(), new PointF(x, y1), new PointF(x, y2));
                SizeF sizeF = ObjectFont.Measure(g, val.ToString());
                // The label box is twice the text width and centred on the line's x, and it starts
                // one text height below the top of the area.
                ObjectFont.DrawString(val.ToString(), g, new RectangleF(x - (sizeF.Width), y1 + (sizeF.Height), sizeF.Width * 2, y2 - (sizeF.Height*2)));
            }
        }

        public override ObjectInit[] RegObject()
        {
            ObjectInit[] res = new ObjectInit[1];
            res[0] = new ObjectInit("Fibo Cycle", typeof(FiboCycleObject), "InitFibo", "Patterns", "CircleM");
            return res;
        }
    }
}
