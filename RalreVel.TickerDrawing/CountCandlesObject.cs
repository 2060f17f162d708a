/*
 * Draws a ruler between two control points, labelled with the bar count and the difference in the
 * DATE series between them. The label is a filled box centred on the segment. The ruler exists
 * only while it is selected: a Draw while any other object is selected removes it from the
 * manager's list. Any exception during drawing is swallowed and drawing stops there.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;

namespace RalreVel.TickerDrawing
{
    public class CountCandlesObject : BaseObject
    {
        public override int ControlPointNum
        {
            get
            {
                return 2;
            }
        }
        public BrushMapper Brush { get; set; }
        private FontMapper ObjectFont { get; set; }
        public CountCandlesObject()
            : base()
        {
            ControlPoints = new ObjectPoint[2];
            Brush = new BrushMapper(Color.DarkGreen);
            Brush.Alpha=255;
            ObjectFont = new FontMapper("Tohama", 11);
            ObjectFont.TextBrush.Color = Color.White;
            ObjectFont.TextBrush.Color2 = Color.Green;
        }
        public void InitCount()
        {
            InitPoints = new PointF[] { new PointF(0, 0), new PointF(1, 1) };
            ControlPoints = new ObjectPoint[2];
        }
        /// <summary>
        /// The bounds are the whole chart area.
        /// </summary>
        public override RectangleF GetMaxRect()
        {

            return Manager.Canvas.Chart.Rect;
        }

        /// <summary>
        /// These labels are static, so changing them changes the text of every instance.
        /// </summary>
        public static string DaysText = "Days";
        public static string BarsText = "Bars";
        public override void Draw(Graphics g)
        {
            base.Draw(g);
           
              
            
            try
            {
                // Once it is no longer selected, the ruler removes itself and draws nothing.
                if (Manager.SelectedObject != this)
                {
                    Manager.Objects.Remove(this);
                    return;
                }
                PointF p = ToPointF(ControlPoints[0]);
                PointF p2 = ToPointF(ControlPoints[1]);
                FormulaHitInfo hit = Manager.Canvas.Chart.GetHitInfo(p.X, p.Y);
                FormulaHitInfo hit2 = Manager.Canvas.Chart.GetHitInfo(p2.X, p2.Y);
                // Cursor positions past the last bar are clamped to the last index for the DATE
                // lookup. The bar count below uses the unclamped positions.
                int c1=hit.CursorPos>=Manager.Canvas.Chart.DataProvider.Count?Manager.Canvas.Chart.DataProvider.Count-1:hit.CursorPos;
                int c2 = hit2.CursorPos >= Manager.Canvas.Chart.DataProvider.Count ? Manager.Canvas.Chart.DataProvider.Count - 1 : hit2.CursorPos;
                string str = "{0} {2} , {1} {3}";
                // Both counts are inclusive: positions 10 and 14 give 5 bars, and DATE values 6
                // apart give 7, which produces "5 Bars , 7 Days".
                string s=string.Format(str,(Math.Abs(hit.CursorPos-hit2.CursorPos)+1).ToString(),Math.Round(Math.Abs(Manager.Canvas.Chart.DataProvider["DATE"][c1]-Manager.Canvas.Chart.DataProvider["DATE"][c2])+1,0),BarsText,DaysText);
                
                g.DrawLine(LinePen.GetPen(),  p,p2); 
                SizeF sz = g.MeasureString(s, ObjectFont.TextFont);
                // The box is centred on the midpoint of the segment and sized to the measured
                // text.
                g.FillRectangle(Brush.GetBrush(), new RectangleF(p.X + ((p2.X - p.X) / 2) - (sz.Width / 2), p.Y + ((p2.Y - p.Y) / 2) - (sz.Height / 2), sz.Width, sz.Height));
                g.DrawRectangle(new Pen(LinePen.Color, 2), p.X + ((p2.X - p.X) / 2) - (sz.Width / 2), p.Y + ((p2.Y - p.Y) / 2) - (sz.Height / 2), sz.Width, sz.Height);
                g.DrawString(s, ObjectFont.TextFont, Brushes.White, new PointF(p.X + ((p2.X - p.X) / 2) - (sz.Width / 2), p.Y + ((p2.Y - p.Y) / 2) - (sz.Height / 2)));
            }
            catch { }



        }
        public override ObjectInit[] RegObject()
        {
            return new ObjectInit[]{
                new ObjectInit(
                    "CountCandles", 
                    typeof(CountCandlesObject),
                    "InitCount","Patterns", "CircleM")};
        }

    }
}
