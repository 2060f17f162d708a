/*
 * Draws a single-anchor arrow marker on a chart. One control point fixes the base of the arrow,
 * and the item type chosen by one of the Init methods sets the direction. Each time Draw paints,
 * it rebuilds the polygon and the size unit around that anchor and stores both in fields. InObject
 * and GetMaxRect then reuse the shape and size from the last paint. RegObject lists one entry per
 * item type, and every entry is built on this class.
 */
using System.Drawing;
using System.Drawing.Drawing2D;

namespace RalreVel.TickerDrawing
{
    /// <summary>
    /// 设计版本  Arrows
    /// </summary>

    public class ArrowsObject : BaseObject
    {
        /// <summary>
        /// Values start at 1, so the 0 the constructor assigns matches no member, and Draw paints
        /// no shape until InitItem sets a type.
        /// </summary>
        public enum ItemType
        {
            ArrowUp = 1,
            ArrowDown = 2,
            ArrowRight = 3,
            ArrowLeft = 4,
            ThumUp = 5,
            ThumDown = 6,
            Flag = 7
        }

        public ArrowsObject.ItemType ItemID { get; set; }

        /// <summary>
        /// Half the shaft width in pixels, and every arrow dimension is a multiple of it. It starts
        /// at 5, and Draw resets it to 5 plus the line pen width, so GetMaxRect reflects the pen of
        /// the last paint.
        /// </summary>
        private float Width { get; set; }

        public BrushMapper Brush { get; set; }

        /// <summary>
        /// Vertices of the polygon last built by Draw, which InObject tests clicks against. The
        /// constructor's single point cannot form a polygon, so before an arrow is drawn only the
        /// highlight check can report a hit.
        /// </summary>
        private PointF[] points;

        public override int ControlPointNum
        {
            get { return 1; }
        }

        public override int InitNum
        {
            get { return 1; }
        }

        public SizeF textSize = new SizeF(1, 1);

        public ArrowsObject()
            : base()
        {
            ItemID = 0;
            points = new PointF[1] { new PointF(0, 0) };

            // Sized from ControlPointNum, so the one anchor slot exists before the object is
            // placed.
            ControlPoints = new ObjectPoint[this.ControlPointNum];
            Brush = new BrushMapper(Color.Black);
            // An alpha of 100 out of 255 gives a translucent fill by default.
            Brush.Alpha = 100;

            Width = 5;
        }

        public override bool InObject(int X, int Y)
        {
            GraphicsPath path = new GraphicsPath();
            System.Drawing.Pen p = LinePen.GetPen();
            p.Width = 2;

            // AddPolygon needs at least three points; with fewer, the path stays empty and
            // IsVisible returns false.
            if (points.Length > 2)
                path.AddPolygon(points);
            bool hit = path.IsVisible(new Point(X, Y));
            path.Dispose();
            // A click on the highlight also counts, so the marker can still be selected when the
            // path is empty.
            return hit || IsClickOnHighlight(X, Y);
        }

        public void InitItem(int item)
        {
            // Clears any initial points and allocates a fresh one-slot control point array, so the
            // object waits for a new anchor. The int is cast to ItemType without a range check, so
            // any value is stored.
            InitPoints = new PointF[0];

            ControlPoints = new ObjectPoint[this.ControlPointNum];
            ItemID = (ArrowsObject.ItemType)item;
        }

        /// <summary>
        /// Each of these wrappers passes one fixed type to InitItem, and RegObject names them as
        /// strings.
        /// </summary>
        public void InitArrowUp()
        {
            InitItem((int)ItemType.ArrowUp);
        }

        public void InitArrowDown()
        {
            InitItem((int)ItemType.ArrowDown);
        }

        public void InitArrowRight()
        {
            InitItem((int)ItemType.ArrowRight);
        }

        public void InitArrowLeft()
        {
            InitItem((int)ItemType.ArrowLeft);
        }

        public void InitThumUp()
        {
            InitItem((int)ItemType.ThumUp);
        }

        public void InitThumDown()
        {
            InitItem((int)ItemType.ThumDown);
        }

        public void InitFlag()
        {
            InitItem((int)ItemType.Flag);
        }

        /// <summary>
        /// Returns a square of side 12 × Width centred on the anchor. It covers every arrow,
        /// because the tip lies 5 × Width and the head corners 2.5 × Width from the anchor.
        /// Example: Width 6 gives a 72 × 72 square starting 36 pixels up and left of the anchor.
        /// </summary>
        public override RectangleF GetMaxRect()
        {
            PointF p = ToPointF(ControlPoints[0]);
            return new RectangleF(p.X - Width * 6, p.Y - Width * 6, Width * 12, Width * 12);
        }

        public override void Draw(Graphics g)
        {
            base.Draw(g);

            PointF p = ToPointF(ControlPoints[0]);
            Pen pen = LinePen.GetPen();
            // Width grows with the pen: a 1-pixel pen gives 6, and a 3-pixel pen gives 8.
            Width = 5 + pen.Width;
            // A brush style of None gives alpha 0, so the fill is fully transparent while the
            // outline is still drawn. Otherwise the brush's Alpha is combined with its RGB.
            int ar = Brush.BrushStyle == BrushMapperStyle.None ? 0 : Brush.Alpha;
            Color c = Color.FromArgb(ar, Brush.Color.R, Brush.Color.G, Brush.Color.B);
            switch (ItemID)
            {
                case ItemType.ArrowUp:
                    // Eight vertices trace a shaft 2 × Width wide rising 2 × Width from the
                    // anchor, shoulders reaching 2.5 × Width to each side, and a tip 5 × Width
                    // above; the last vertex repeats the first. Example: with the anchor at
                    // (100,100) and Width 6, the tip is at (100,70) and the shoulders at (85,88)
                    // and (115,88).
                    this.points = new PointF[8] { new PointF(p.X - Width, p.Y),
                                        new PointF(p.X + Width, p.Y),
                                        new PointF(p.X + Width, p.Y - Width * 2),
                                        new PointF(p.X + Width * 2.5f, p.Y - Width * 2),
                                        new PointF(p.X, p.Y - Width * 5),
                                        new PointF(p.X - Width * 2.5f, p.Y - Width * 2),
                                        new PointF(p.X - Width, p.Y - Width * 2),
                                        new PointF(p.X - Width, p.Y)};
                    // The fill comes first, so the outline drawn next stays on top of it.
                    g.FillPolygon(new SolidBrush(c), points);
                    g.DrawPolygon(pen, points);
                    break;
                case ItemType.ArrowDown:
                    // The up arrow mirrored across the anchor's horizontal line: the Y offsets are
                    // added, so the tip lies 5 × Width below the anchor.
                    this.points = new PointF[8] { new PointF(p.X - Width, p.Y),
                                        new PointF(p.X + Width, p.Y),
                                        new PointF(p.X + Width, p.Y + Width * 2),
                                        new PointF(p.X + Width * 2.5f, p.Y + Width * 2),
                                        new PointF(p.X, p.Y + Width * 5),
                                        new PointF(p.X - Width * 2.5f, p.Y + Width * 2),
                                        new PointF(p.X - Width, p.Y + Width * 2),
                                        new PointF(p.X - Width, p.Y)};
                    g.FillPolygon(new SolidBrush(c), points);
                    g.DrawPolygon(pen, points);
                    break;
                case ItemType.ArrowRight:
                    // The up arrow turned on its side: the shaft runs right from the anchor, and
                    // the tip sits 5 × Width to the right at the anchor's Y.
                    this.points = new PointF[8] { new PointF(p.X, p.Y - Width),
                                        new PointF(p.X, p.Y + Width),
                                        new PointF(p.X + Width * 2, p.Y + Width),
                                        new PointF(p.X + Width * 2, p.Y + Width * 2.5f),
                                        new PointF(p.X + Width * 5 , p.Y),
                                        new PointF(p.X + Width * 2 , p.Y - Width * 2.5f),
                                        new PointF(p.X + Width * 2, p.Y - Width),
                                        new PointF(p.X, p.Y - Width)};
                    g.FillPolygon(new SolidBrush(c), points);
                    g.DrawPolygon(pen, points);
                    break;
                case ItemType.ArrowLeft:
                    // Same as the right arrow with the X offsets negated, so the tip sits 5 ×
                    // Width to the left.
                    this.points = new PointF[8] { new PointF(p.X, p.Y - Width),
                                        new PointF(p.X, p.Y + Width),
                                        new PointF(p.X - Width * 2, p.Y + Width),
                                        new PointF(p.X - Width * 2, p.Y + Width * 2.5f),
                                        new PointF(p.X - Width * 5 , p.Y),
                                        new PointF(p.X - Width * 2 , p.Y - Width * 2.5f),
                                        new PointF(p.X - Width * 2, p.Y - Width),
                                        new PointF(p.X, p.Y - Width)};
                    g.FillPolygon(new SolidBrush(c), points);
                    g.DrawPolygon(pen, points);
                    break;
            }

        }

        /// <summary>
        /// Returns seven entries, one per item type and all of this class. The third argument names
        /// the matching Init method as a string, so the compiler does not check it against the
        /// methods above.
        /// </summary>
        public override ObjectInit[] RegObject()
        {
            ObjectInit[] os = new ObjectInit[7];
            os[0] = new ObjectInit("ArrowUp", typeof(ArrowsObject), "InitArrowUp", "Circle", "CircleM");
            os[1] = new ObjectInit("ArrowDown", typeof(ArrowsObject), "InitArrowDown", "Circle", "CircleM");
            os[2] = new ObjectInit("ArrowRight", typeof(ArrowsObject), "InitArrowRight", "Circle", "CircleM");
            os[3] = new ObjectInit("ArrowLeft", typeof(ArrowsObject), "InitArrowLeft", "Circle", "CircleM");
            os[4] = new ObjectInit("ThumUp", typeof(ArrowsObject), "InitThumUp", "Circle", "CircleM");
            os[5] = new ObjectInit("ThumDown", typeof(ArrowsObject), "InitThumDown", "Circle", "CircleM");
            os[6] = new ObjectInit("Flag", typeof(ArrowsObject), "InitFlag", "Circle", "CircleM");
            return os;
        }
    }
}
