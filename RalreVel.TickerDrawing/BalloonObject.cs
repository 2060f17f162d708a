/*
 * Draws a speech-balloon label anchored at one control point. The text is measured, a rounded box
 * is placed above and to the left of the point, and a tail curve joins the box back to the point.
 * Draw rebuilds the outline as a GraphicsPath each time and keeps it in a field. InObject tests
 * clicks against that stored path, so hit testing follows the last drawn shape, and nothing hits
 * before the first Draw because the path starts empty.
 */
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Data;
namespace RalreVel.TickerDrawing
{
    public class BalloonObject : TickerTextBase
    {
        /// <summary>
        /// Size of the tail curve, which also sets the box's minimum size in Draw.
        /// </summary>
        SizeF BalloonTailSize { get; set; }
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
        DataTable db = new DataTable();
        GraphicsPath gfxPath = new GraphicsPath();
        public BalloonObject()
            : base()
        {
            // Blue fill at alpha 180 with a matching outline 3 wide, and a tail 20 wide by 30
            // tall.
            Brush = new BrushMapper(Color.FromArgb(40,149,204));
            Brush.Alpha=180;
            LinePen = new PenMapper(Color.FromArgb(40, 149, 204), 3);
            Text = "";
            ControlPoints = new ObjectPoint[ControlPointNum];
            BalloonTailSize = new SizeF(20, 30);
        }
        public void InitText()
        {
            InitPoints = new PointF[] { new PointF(1, 1) };
            ControlPoints = new ObjectPoint[ControlPointNum];

        }
        public override bool InObject(int X, int Y)
        {
            return gfxPath.IsVisible(new Point(X,Y));
        }


        public override void Draw(Graphics g)
        {
           
          
            
            base.Draw(g);
            PointF p = ToPointF(ControlPoints[0]);
            string s = GetEvalutedText(ControlPoints[0]);
            textSize = ObjectFont.Measure(g, s);
            float round = 5;
            float round2 = 20;
            // Width is at least twice the tail width (40). Height is 30 when the text is under 15
            // high, otherwise the text height plus 10: text 50x14 gives 50x30, and text 50x16
            // gives 50x26.
            float width = textSize.Width < BalloonTailSize.Width * 2 ? BalloonTailSize.Width * 2 : textSize.Width;
            float height = textSize.Height < BalloonTailSize.Height / 2 ? BalloonTailSize.Height : textSize.Height + 10;
            // The box's left edge is 25 left of the point and its bottom is 15 above it. The
            // stored width adds 20, while the arcs below use the width plus 10.
            RectangleF rect = new RectangleF(p.X - BalloonTailSize.Width-5, p.Y - height - BalloonTailSize.Height / 2, width + 10 + round * 2, height);
            width += 10;
            // The old path is disposed before it is replaced, so each Draw starts from an empty
            // outline.
            gfxPath.Dispose();
            gfxPath = new GraphicsPath();
            // The path starts at the control point itself: angle 90 on this ellipse is its bottom,
            // at (p.X, p.Y).
            gfxPath.AddArc(p.X - (BalloonTailSize.Width / 2), p.Y - (BalloonTailSize.Height), BalloonTailSize.Width, BalloonTailSize.Height, 90, 90);

            gfxPath.AddArc(rect.X, rect.Y + height - round2, round2, round2, 90, 90);
            gfxPath.AddArc(rect.X, rect.Y, round2, round2, 180, 90);
            gfxPath.AddArc(rect.X + width - round2, rect.Y, round2, round2, 270, 90);
            gfxPath.AddArc(rect.X + width - round2, rect.Y + height - round2, round2, round2, 0, 90);
            // The flat bottom edge from the lower-right corner back to the tail is added only for
            // wider boxes.
            if (width > 60)
                gfxPath.AddLine(new PointF(rect.X + width - round2, rect.Y + rect.Height), new PointF(p.X + (BalloonTailSize.Width / 2), rect.Y + rect.Height));

            gfxPath.AddArc(p.X, p.Y - (BalloonTailSize.Height / 2), BalloonTailSize.Width, BalloonTailSize.Height, 250, -60);

            gfxPath.CloseAllFigures();

            g.FillPath(Brush.GetBrush(), gfxPath); if (LinePen.Width > 0)
                g.DrawPath(LinePen.GetPen(), gfxPath);
            // The text area is inset 5 on each side, so its width equals the measured width before
            // padding.
            ObjectFont.DrawString(s, g,  new RectangleF(new PointF(rect.X + round, rect.Y), new SizeF(width - round * 2,height)));



        }
        public override ObjectInit[] RegObject()
        {
            return new ObjectInit[]{
                new ObjectInit(
                    "Balloon", 
                    typeof(BalloonObject),
                    "InitText","Circle", "FibLine")};
        }





    }
}
