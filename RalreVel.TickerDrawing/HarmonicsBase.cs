/*
 * Base for harmonic pattern drawings: it supplies a translucent hatched green brush, a label font
 * and DrawText overloads. Every overload ends in the core one, which draws text inside a padded
 * rounded box filled with a darker shade of a colour. The overloads differ only in box placement:
 * above a point, centred between two points, or above or below a point depending on a reference
 * point. GetMaxRect reports the whole chart area.
 */
using System.Drawing;
using System.Windows.Forms;
using System.Drawing.Drawing2D;
using System.Xml.Serialization;

namespace RalreVel.TickerDrawing
{
    public class HarmonicsBase : BaseObject
    {
        #region Properties

        public BrushMapper Brush { get; set; }

        #endregion Properties

        #region Constructor

        public HarmonicsBase()
        {
            // ControlPointNum is virtual, so a subclass's count sizes this array even during base
            // construction.
            ControlPoints = new ObjectPoint[ControlPointNum];
            Brush = new BrushMapper(Color.FromArgb(0, 128, 0));
            // Alpha 100 of 255 with a forward-diagonal hatch.
            Brush.Alpha = 100;
            Brush.BrushStyle = BrushMapperStyle.ForwardDiagonal;
            ObjectFont = new FontMapper("Tohama", 8);
            ObjectFont.TextBrush.Color = Color.White;
            ObjectFont.TextBrush.Color2 = Color.Green;
        }

        #endregion Constructor

        #region Members

        protected FontMapper ObjectFont { get; set; }
        protected Pen MeasurementPen = new Pen(Color.Red, 7);

        #endregion Members

   
        #region Initialization Methods

        /// <summary>
        /// Resets to a single initial point and a new control-point array of ControlPointNum slots.
        /// </summary>
        public void InitPattern()
        {
            this.InitPoints = new PointF[] { new PointF(1, 1) };
            ControlPoints = new ObjectPoint[ControlPointNum];
        }

        #endregion Initialization Methods

        #region Override methods

        public override RectangleF GetMaxRect()
        {
            return this.Area.Rect;
        }

        /// <summary>
        /// Subtracts ration from each channel and clamps at 0, so (100,40,200) with 60 gives
        /// (40,0,140); the result is opaque whatever the alpha of c.
        /// </summary>
        public Color MakeDeeper(Color c, int ration)
        {
            int r = c.R - ration, g = c.G - ration, b = c.B - ration;
            return Color.FromArgb(r < 0 ? 0 : r, g < 0 ? 0 : g, b < 0 ? 0 : b);
        }

        /// <summary>
        /// The box is the measured text rectangle at roundRect's location grown by 3 pixels on
        /// every side, outlined in c and filled with c darkened by 60. The text is then centred in
        /// the box and shifted 2 pixels up and left.
        /// </summary>
        public void DrawText(Graphics g, string txt, RectangleF roundRect, RectangleF x, Color c, bool drx = false)
        {
            Color deep = MakeDeeper(c, 60);
            Brush bb = new SolidBrush(deep);

            RectangleF textRect = GraphicsUtil.MeasureExactTextRectangle(g, txt, this.ObjectFont.TextFont, roundRect.Location);

            RectangleF r = new RectangleF(textRect.X-3, textRect.Y-3, textRect.Width+6, textRect.Height+6);

            GraphicsUtil.DrawRoundedRect(g, r,
                              new Pen(c, 0.5f),
                              bb,               
                              0.11f);

            g.DrawString(txt,
                               ObjectFont.TextFont,
                               ObjectFont.TextBrush.GetBrush(),
                               r.X + (r.Width / 2 - textRect.Width / 2)-2,
                               r.Y + (r.Height / 2 - textRect.Height / 2)-2);

        }

        /// <summary>
        /// Centres the box horizontally on p with its bottom 5 pixels above p, in the brush colour.
        /// </summary>
        public void DrawText(Graphics g, string txt, PointF p)
        {
            SizeF s = this.ObjectFont.Measure(g, txt);
            RectangleF r = new RectangleF(p.X - s.Width / 2, p.Y - s.Height - 5, s.Width, s.Height);
            DrawText(g, txt, r, RectangleF.Empty, this.Brush.Color, false);
        }

        /// <summary>
        /// Centres the box on the midpoint of p1 and p2; with p1 (0,0), p2 (100,40) and text 20 by
        /// 10 it starts at (40,15).
        /// </summary>
        public void DrawText(Graphics g, double value, PointF p1, PointF p2)
        {
            string txt = value.ToString();
            SizeF textSize = this.ObjectFont.Measure(g, txt);
            float w = textSize.Width;
            float h = textSize.Height;
            float x = p1.X + (p2.X - p1.X) / 2 - w / 2;
            float y = p1.Y + ((p2.Y - p1.Y) / 2) - h / 2;

            RectangleF textRect = new RectangleF(x, y, w, h);
            
            DrawText(g, txt, textRect, new RectangleF(x, y, w, h), this.Brush.Color, true);
        }

        public void DrawText(Graphics g, double value, PointF p1, PointF p2, Color c)
        {
            string txt = value.ToString();
            SizeF textSize = this.ObjectFont.Measure(g, txt);
            float w = textSize.Width;
            float h = textSize.Height;
            float x = p1.X + (p2.X - p1.X) / 2 - w / 2;
            float y = p1.Y + ((p2.Y - p1.Y) / 2) - h / 2;

            RectangleF textRect = new RectangleF(x, y, w, h);
            
            DrawText(g, txt, textRect, new RectangleF(x, y, w, h), c, true);
        }

        /// <summary>
        /// The box goes above p when p is higher on screen than acc; otherwise its top sits
        /// s.Height - 5 below p, keeping the label on the side away from acc.
        /// </summary>
        public void DrawText(Graphics g, string txt, PointF p, PointF acc)
        {
            SizeF s = this.ObjectFont.Measure(g, txt);
            RectangleF r = RectangleF.Empty;
            if (p.Y < acc.Y)
            {
                r = new RectangleF(p.X - s.Width / 2, p.Y - s.Height - 5, s.Width, s.Height);
            }
            else
            {
                r = new RectangleF(p.X - s.Width / 2, p.Y + s.Height - 5, s.Width, s.Height);
            }
            DrawText(g, txt, r, new RectangleF(r.X, r.Y, s.Width, s.Height), this.Brush.Color);
        }

        /// <summary>
        /// Places the box like the overload above, but with its right edge at p instead of centred
        /// and in colour c.
        /// </summary>
        public void DrawText(Graphics g, string txt, PointF p, PointF acc, Color c)
        {
            SizeF s = this.ObjectFont.Measure(g, txt);
            RectangleF r = RectangleF.Empty;
            int added = txt.Length == 1 ? 0 : 1;
            if (p.Y < acc.Y)
            {
                r = new RectangleF(p.X - s.Width, p.Y - s.Height - 5, s.Width, s.Height);
            }
            else
            {
                r = new RectangleF(p.X - s.Width, p.Y + s.Height - 5, s.Width, s.Height);
            }
            DrawText(g, txt, r, new RectangleF(r.X + 2 + added, r.Y + 2, s.Width, s.Height), c);
        }

        public override void Draw(Graphics g)
        {
            base.Draw(g);
        }
        #endregion Harmonics
    }


}
