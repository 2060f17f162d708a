/*
 * Draws a text label inside a filled, outlined rounded box anchored at one control point. Draw
 * measures the evaluated text and rebuilds gfxPath as a padded rounded rectangle. It then fills
 * and strokes that path and writes the text inset by 5 units. InObject hit-tests against the path
 * kept from the most recent Draw, so before the first Draw the empty path reports no hit.
 */
using System;
using System.Drawing;
using RalreVel.TickerDrawing;
using System.Drawing.Drawing2D;


namespace RalreVel.TickerDrawing
{
    public class TextAreaObject : TickerTextBase
    {
        #region Core Overrides ---------------

        public override int ControlPointNum
        {
            get { return 1; }
        }

        public override int InitNum
        {
            get { return 1; }
        }


        public TextAreaObject()
        {
            ObjectFont = new FontMapper("Tahoma", 10);
            ObjectFont.TextBrush = new BrushMapper(Color.White);

            Brush = new BrushMapper(Color.FromArgb(204, 40, 40));
            Brush.Alpha = 180;

            LinePen = new PenMapper(Color.FromArgb(204, 40, 40), 3);

            Text = "";
            // One slot, matching ControlPointNum; Draw reads ControlPoints[0].
            ControlPoints = new ObjectPoint[ControlPointNum];
        }

        public override bool InObject(int X, int Y)
        {
            return gfxPath.IsVisible(new Point(X, Y));
        }

        GraphicsPath gfxPath = new GraphicsPath();
        
        public override void Draw(Graphics g)
        {
            base.Draw(g);

            PointF p1 = ToPointF(ControlPoints[0]);

            string sText = GetEvalutedText(ControlPoints[0]);

            textSize = ObjectFont.Measure(g, sText);

            float size = 20f;


            // The box is the measured text plus 10 units of padding, 5 on each side.
            RectangleF r = new RectangleF(p1.X, p1.Y, textSize.Width + 10, textSize.Height + 10);

            // Sides are held to at least 30 so the 20-unit corner arcs fit: text measuring 12 by 8
            // gives a 22 by 18 box, widened to 30 by 30, with the text still at the top-left
            // inset.
            float width = r.Width < 30 ? 30 : r.Width;
            float height = r.Height < 30 ? 30 : r.Height;

            // The previous path is disposed before it is replaced, since InObject reads this field
            // between draws.
            gfxPath.Dispose();
            gfxPath = new GraphicsPath();

            //bottom left
            gfxPath.AddArc(r.X, r.Y + height - size, size, size, 90, 90);
            //top left
            gfxPath.AddArc(r.X, r.Y, size, size, 180, 90);
            //top right
            gfxPath.AddArc(r.X + width - size, r.Y, size, size, 270, 90);
            //bottom right
            gfxPath.AddArc(r.X + width - size, r.Y + height - size, size, size, 0, 90);

            // Closing joins the four corner arcs with straight edges into one outline.
            gfxPath.CloseAllFigures();

            // The fill is skipped for an Empty brush style, and the outline for a zero-width pen.
            if (Brush.BrushStyle != BrushMapperStyle.Empty)
                g.FillPath(Brush.GetBrush(), gfxPath);

            if( LinePen.Width > 0)
                g.DrawPath(LinePen.GetPen(), gfxPath);

            ObjectFont.DrawString(sText, g, new RectangleF(p1.X + 5, p1.Y + 5, textSize.Width, textSize.Height));
        }


        #endregion --------------------------

        #region Overrides ---------
        /// <summary>
        /// Register Object with Object Manager
        /// </summary>
        /// <returns></returns>
        public override ObjectInit[] RegObject()
        {
            var ar = new ObjectInit[1];
            ar[0] = new ObjectInit("Text Area", typeof(TextAreaObject), "InitText", "Circle", "FibLine");
            return ar;
        }
        #endregion
    }
}
