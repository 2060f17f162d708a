/*
 * Draws a callout box whose top-left corner is the second control point, with a pointer reaching
 * out to the first control point. The outline is traced clockwise from the top-left corner. A
 * pointer is inserted on the left, top, right or bottom side, depending on where the first point
 * lies relative to the box. The finished path is kept in a field, so InObject tests clicks against
 * the last drawn shape.
 */
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Data;
namespace RalreVel.TickerDrawing
{
    public class CalloutObject : TickerTextBase
    {
        
        public override int ControlPointNum
        {
            get
            {
                return 2;
            }
        }
        public override int InitNum
        {
            get
            {
                return 2;
            }
        }
        DataTable db = new DataTable();
        GraphicsPath gfxPath = new GraphicsPath();
        public CalloutObject()
            : base()
        {

            // Replaces the base defaults with a green fill at alpha 180 and a matching outline 3
            // wide.
            ObjectFont = new FontMapper("Tahoma", 10);
            ObjectFont.TextBrush = new BrushMapper(Color.White);
            Brush = new BrushMapper(Color.FromArgb(40, 204, 149));
            Brush.Alpha = 180;
            LinePen = new PenMapper(Color.FromArgb(40, 204, 149), 3);
            Text = "";
            ControlPoints = new ObjectPoint[ControlPointNum];
        }
        public override bool InObject(int X, int Y)
        {
            return gfxPath.IsVisible(new Point(X, Y));
        }


        public override void Draw(Graphics g)
        {
            base.Draw(g);
            PointF p2 = ToPointF(ControlPoints[1]);
            PointF p = ToPointF(ControlPoints[0]);
            // Placeholders in the text are evaluated at the pointer tip, not at the box.
            string s = GetEvalutedText(ControlPoints[0]);
            textSize = ObjectFont.Measure(g, s);
            float round = 20;
            // The rect is the text size plus 10, but the path uses at least 30 by 40: text 50x14
            // gives a 60x24 rect that is traced as 60x40.
            RectangleF rect = new RectangleF(p2.X, p2.Y, textSize.Width + 10, textSize.Height + 10);

            float width = rect.Width < 30 ? 30 : rect.Width;
            float height = rect.Height < 40 ? 40 : rect.Height;
            gfxPath.Dispose();
            gfxPath = new GraphicsPath(); 
            // Left pointer, drawn when the tip is left of the box. It runs from 10 below the
            // middle of the left edge to a small cap 4 wide at the tip, and back to 10 above the
            // middle.
            if (p.X < p2.X)
            {
                if (!(p.X >= p2.X && (p2.X + width + 5) >= p.X))
                {

                    gfxPath.AddLine(rect.X, rect.Y + (height / 2) + (round / 2), p.X + 2, p.Y + 2);
                    gfxPath.AddArc(p.X, p.Y - 2, 4, 4, 90, 180);
                    gfxPath.AddLine(p.X + 2, p.Y - 2, rect.X, rect.Y + (height / 2) - (round / 2));
                }
            }

            gfxPath.AddArc(rect.X, rect.Y, round, round, 180, 90);

            // Top pointer, drawn when the tip lies within the horizontal span from p2.X to p2.X +
            // width + 5 and above the box's top-left corner.
            if (p.X >= p2.X && (p2.X + width + 5) >= p.X && p.Y < p2.Y)//Вверх
            {
                gfxPath.AddLine(rect.X + (width / 2) - (round / 2), rect.Y, p.X - 2, p.Y + 2);
                gfxPath.AddArc(p.X - 2, p.Y, 4, 4, 180, 180);
                gfxPath.AddLine(p.X + 2, p.Y + 2, rect.X + (width / 2) + (round / 2), rect.Y);
            }
            gfxPath.AddArc(rect.X + width - round, rect.Y, round, round, 270, 90);
            // Right pointer, drawn when the tip is right of that span. With the left test above,
            // at most one side pointer is added.
            if (p2.X <= p.X)
            {
                if (!(p.X >= p2.X && (p2.X + width + 5) >= p.X))
                {
                    gfxPath.AddLine(rect.X + width, rect.Y + (height / 2) - (round / 2), p.X - 1, p.Y - 2);
                    gfxPath.AddArc(p.X, p.Y - 2, 4, 4, 270, 180);
                    gfxPath.AddLine(p.X - 1, p.Y + 2, rect.X + width, rect.Y + (height / 2) + (round / 2));
                }
            }
            gfxPath.AddArc(rect.X + width - round, rect.Y + height - round, round, round, 0, 90);

            // Bottom pointer, drawn when the tip is within the span and below. If the tip's Y
            // equals p2.Y inside the span, no pointer is drawn at all.
            if (p.X >= p2.X && (p2.X + width + 5) >= p.X && p.Y > p2.Y)//ВНИЗ
            {

                gfxPath.AddLine(rect.X + width / 2 + (round / 2), rect.Y + height, p.X + 2, p.Y - 2);
                gfxPath.AddArc(p.X - 2, p.Y, 4, 4, 0, 180);
                gfxPath.AddLine(p.X - 2, p.Y - 2, rect.X + width / 2 - (round / 2), rect.Y + height);
            }
            gfxPath.AddArc(rect.X, rect.Y + height - round, round, round, 90, 90);

            gfxPath.CloseAllFigures();

            g.FillPath(Brush.GetBrush(), gfxPath); if (LinePen.Width > 0)
                g.DrawPath(LinePen.GetPen(), gfxPath);
            // Text is drawn at its measured size, inset 5 from the corner, and is not centred in
            // an enlarged 30 by 40 outline.
            ObjectFont.DrawString(s, g, new RectangleF(new PointF(p2.X + 5, p2.Y + 5), new SizeF(textSize.Width, textSize.Height)));



        }
        public override ObjectInit[] RegObject()
        {
            return new ObjectInit[]{
                new ObjectInit(
                    "Callout", 
                    typeof(CalloutObject),
                    "InitText","Circle", "FibLine")};
        }





    }

}
