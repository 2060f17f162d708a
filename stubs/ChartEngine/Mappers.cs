// Plain stand-in for the maker's chart engine (not in the project; no registry serves it): the value types
// the drawings are made of - ObjectPoint (OLE date, price), PenMapper, BrushMapper, FontMapper and the small
// enums. Written from their callers in RalreVel.TickerDrawing and ChartControl; it makes real pens, brushes and fonts, and copies of its mappers.
using System.Drawing;
using System.Drawing.Drawing2D;

namespace RalreVel
{
    /// <summary>A point of a drawing in chart terms: X is an OLE automation date, Y a price.</summary>
    public struct ObjectPoint
    {
        public static readonly ObjectPoint Empty = new ObjectPoint();

        public ObjectPoint(double x, double y)
        {
            X = x;
            Y = y;
        }

        public double X { get; set; }
        public double Y { get; set; }
    }

    public enum SnapType { None, Price }

    public enum ObjectSmoothingMode { Default, AntiAlias }

    public enum BrushMapperStyle { Solid, None, Empty, Hollow, Picture, ForwardDiagonal, Clear }

    public partial class PenMapper
    {
        public PenMapper() : this(Color.Black, 1) { }
        public PenMapper(Color color) : this(color, 1) { }
        public PenMapper(Color color, float width)
        {
            Color = color;
            Width = width;
            Alpha = 255;
        }

        public Color Color { get; set; }
        public float Width { get; set; }
        public DashStyle DashStyle { get; set; }
        public LineCap StartCap { get; set; }
        public LineCap EndCap { get; set; }
        public DashCap DashCap { get; set; }
        /// <summary>Held: the dash lengths of a custom dash style.</summary>
        public float[] DashPattern { get; set; }
        /// <summary>0 (invisible) to 255 (opaque), applied over Color.</summary>
        public int Alpha { get; set; }

        public PenMapper Clone()
        {
            return (PenMapper)MemberwiseClone();
        }

        public Pen GetPen()
        {
            return new Pen(Color.FromArgb(Alpha, Color), Width) { DashStyle = DashStyle, StartCap = StartCap, EndCap = EndCap, DashCap = DashCap };
        }
    }

    public partial class BrushMapper
    {
        public BrushMapper() : this(Color.Black) { }
        public BrushMapper(Color color)
        {
            Color = color;
            Alpha = 255;
        }

        public Color Color { get; set; }
        /// <summary>Background of a hatched brush; transparent while empty.</summary>
        public Color Color2 { get; set; }
        public int Alpha { get; set; }
        public BrushMapperStyle BrushStyle { get; set; }

        public BrushMapper Clone()
        {
            return (BrushMapper)MemberwiseClone();
        }

        public Brush GetBrush()
        {
            Color fore = Color.FromArgb(Alpha, Color);
            switch (BrushStyle)
            {
                case BrushMapperStyle.Solid:
                    return new SolidBrush(fore);
                case BrushMapperStyle.ForwardDiagonal:
                    return new HatchBrush(HatchStyle.ForwardDiagonal, fore, Color2.IsEmpty ? Color.Transparent : Color.FromArgb(Alpha, Color2));
                default:
                    return new SolidBrush(Color.Transparent);
            }
        }
    }

    public partial class FontMapper
    {
        public FontMapper() : this("Tahoma", 9) { }

        public FontMapper(string family, float size)
        {
            TextFont = new Font(family, size);
            TextBrush = new BrushMapper(Color.Black);
        }

        public Font TextFont { get; set; }
        public BrushMapper TextBrush { get; set; }
        public StringAlignment Alignment { get; set; }
        public StringAlignment LineAlignment { get; set; }

        /// <summary>A copy with a brush of its own.</summary>
        public FontMapper Clone()
        {
            var copy = (FontMapper)MemberwiseClone();
            copy.TextBrush = TextBrush.Clone();
            return copy;
        }

        public SizeF Measure(Graphics g, string text)
        {
            return g.MeasureString(text, TextFont);
        }

        public void DrawString(string text, Graphics g, RectangleF rect)
        {
            using (var format = new StringFormat { Alignment = Alignment, LineAlignment = LineAlignment })
            using (var brush = TextBrush.GetBrush())
                g.DrawString(text, TextFont, brush, rect, format);
        }
    }
}
