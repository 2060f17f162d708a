/*
 * Base for objects that show text at a control point. It holds the font, fill brush, text and a
 * vertical flag, and turns the stored text into display form by filling placeholders from the
 * chart. Subclasses call GetEvalutedText in Draw and measure the result into textSize. They then
 * reuse that cached size for hit tests and bounds.
 */
using System;
using System.Text;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Data;
using System.Text.RegularExpressions;
namespace RalreVel.TickerDrawing
{
    public class TickerTextBase : BaseObject
    {
        
        public FontMapper ObjectFont { get; set; }
        public BrushMapper Brush { get; set; }
        public string Text { get; set; }
        public bool DrawTextVerticaly { get; set; }
        /// <summary>
        /// Size of the last measured text, empty until a subclass's Draw measures it.
        /// </summary>
        protected SizeF textSize = SizeF.Empty;
        public TickerTextBase():base()
        {

            ObjectFont = new FontMapper("Tahoma", 10);
            ObjectFont.TextBrush = new BrushMapper(Color.White);
            ObjectFont.Alignment = StringAlignment.Center;
            ObjectFont.LineAlignment = StringAlignment.Center;
            Brush = new BrushMapper(Color.FromArgb(204,40,40));
            Brush.Alpha = 100;
            LinePen = new PenMapper(Color.Red, 3);
            LinePen.DashStyle = DashStyle.DashDotDot;
            Text = "";
            DrawTextVerticaly = false;
            // ControlPointNum is virtual, so the array takes the subclass's point count.
            ControlPoints = new ObjectPoint[ControlPointNum];
        }
        public virtual void InitText()
        {
            InitPoints = new PointF[]{new PointF(1,1)};
            ControlPoints = new ObjectPoint[ControlPointNum];

        }
        /// <summary>
        /// Resets the points through InitText before setting the text.
        /// </summary>
        public virtual void XInitText(string txt)
        {
                InitText();
                Text = txt;
        }
        public override RectangleF GetMaxRect()
        {
            return Area.Rect;
        }
        protected string GetEvalutedText(ObjectPoint point)
        {
            PointF p = this.ToPointF(point);
            string s = Text;
            // Texts shorter than 3 characters cannot hold a placeholder such as {D}, so they are
            // returned unchanged.
            if (s == string.Empty || s.Length < 3)
                return s;
            FormulaHitInfo formhit = Manager.Canvas.Chart.GetHitInfo(p.X, p.Y);
            // {D} and {P} come from the point's own X, read as an OLE date, and its Y rounded to 2
            // places.
            s = s.Replace("{D}", DateTime.FromOADate(point.X).ToShortDateString());
            s= s.Replace("{P}", Math.Round(point.Y,2).ToString());
            double l = 0;
            double h =0;
            double o = 0, c = 0, v = 0;
            try
            {
                // All five bar values are read before any replacement. If one lookup throws, none
                // of {H}, {L}, {O}, {C} or {V} is replaced.
                h= Math.Round(Manager.Canvas.Chart.DataProvider["HIGH"][formhit.CursorPos], 2);
                l = Math.Round(Manager.Canvas.Chart.DataProvider["LOW"][formhit.CursorPos], 2);
                o =  Math.Round(Manager.Canvas.Chart.DataProvider["OPEN"][formhit.CursorPos], 2);
                c = Math.Round(Manager.Canvas.Chart.DataProvider["CLOSE"][formhit.CursorPos], 2);
                v = Math.Round(Manager.Canvas.Chart.DataProvider["VOLUME"][formhit.CursorPos], 2);
                s = s.Replace("{H}", h.ToString());
                s = s.Replace("{L}", l.ToString());
                s = s.Replace("{O}", o.ToString());
                s = s.Replace("{C}", c.ToString());
                s = s.Replace("{V}", v.ToString());
                


            }
            catch { }
            try
            {


                // Each remaining brace group, matched lazily one pair at a time, is evaluated by
                // DataTable.Compute and rounded to 2 places, so "{2*3.5}" becomes "7". The first
                // expression that fails stops the loop, leaving it and any later groups as typed.
                Regex rx = new Regex(@"(\{.*?\})");
                MatchCollection m = rx.Matches(s);
                DataTable db = new DataTable();

                foreach (object mat in m)
                {
                    s = s.Replace(mat.ToString(), Math.Round(double.Parse(db.Compute(mat.ToString().Trim('{').Trim('}'), "").ToString()), 2).ToString());
                }
            }
            catch { }
            if (DrawTextVerticaly)
            {
                // Each character is followed by a line break and the trailing breaks are trimmed,
                // so "AB" becomes A and B on separate lines.
                StringBuilder sb = new StringBuilder();
                foreach (char ch in s)
                {
                    sb.Append(ch);
                    sb.Append(Environment.NewLine);
                }


                return sb.ToString().TrimEnd('\r', '\n');
            }

            return s;
        }
        public void DrawText(Graphics g,string txt,RectangleF rect)
        {
            
        }
    }
}
