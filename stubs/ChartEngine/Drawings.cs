// Plain stand-in for the maker's chart engine (not in the project; no registry serves it): the engine's own
// drawings that ChartControl names and RalreVel.TickerDrawing doesn't hold - lines, shapes, circles, cycles, grid, regression line, price
// line, sine, spiral, head and shoulders, ABCD pattern, image and label. Each draws its plain shape from its
// control points with LinePen; nothing more.
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;

namespace RalreVel.TickerDrawing
{
    static class Shapes
    {
        internal static readonly Font Font = new Font(FontFamily.GenericSansSerif, 8);

        internal static RectangleF Box(PointF a, PointF b)
        {
            return RectangleF.FromLTRB(Math.Min(a.X, b.X), Math.Min(a.Y, b.Y), Math.Max(a.X, b.X), Math.Max(a.Y, b.Y));
        }

        internal static void Circle(Graphics g, Pen pen, PointF c, double r)
        {
            if (r > 0)
                g.DrawEllipse(pen, c.X - (float)r, c.Y - (float)r, 2 * (float)r, 2 * (float)r);
        }
    }

    public class LineObject : BaseObject
    {
        public override void Draw(Graphics g)
        {
            base.Draw(g);
            g.DrawLine(LinePen.GetPen(), ToPointF(ControlPoints[0]), ToPointF(ControlPoints[1]));
        }
    }

    public enum SingleLineType { Vertical, Horizontal }

    /// <summary>A vertical or horizontal line through its point across the area.</summary>
    public class SingleLineObject : BaseObject
    {
        public override int ControlPointNum
        {
            get { return 1; }
        }

        public SingleLineType LineType { get; set; }

        /// <summary>Init methods of the vertical and horizontal line entries.</summary>
        public void Vertical()
        {
            LineType = SingleLineType.Vertical;
        }

        public void Horizontal()
        {
            LineType = SingleLineType.Horizontal;
        }

        PointF[] Ends()
        {
            PointF p = ToPointF(ControlPoints[0]);
            Rectangle r = Area.Rect;
            return LineType == SingleLineType.Vertical
                ? new[] { new PointF(p.X, r.Top), new PointF(p.X, r.Bottom) }
                : new[] { new PointF(r.Left, p.Y), new PointF(r.Right, p.Y) };
        }

        public override bool InObject(int X, int Y)
        {
            PointF[] e = Ends();
            return InLineSegment(X, Y, e[0], e[1], Tolerance);
        }

        public override void Draw(Graphics g)
        {
            base.Draw(g);
            PointF[] e = Ends();
            g.DrawLine(LinePen.GetPen(), e[0], e[1]);
        }
    }

    /// <summary>The rectangle spanned by its two points.</summary>
    public class RectangleObject : BaseObject
    {
        public override void Draw(Graphics g)
        {
            base.Draw(g);
            RectangleF r = Shapes.Box(ToPointF(ControlPoints[0]), ToPointF(ControlPoints[1]));
            g.DrawRectangle(LinePen.GetPen(), r.X, r.Y, r.Width, r.Height);
        }
    }

    /// <summary>The ellipse in the rectangle spanned by its two points.</summary>
    public class ArcObject : BaseObject
    {
        public override void Draw(Graphics g)
        {
            base.Draw(g);
            RectangleF r = Shapes.Box(ToPointF(ControlPoints[0]), ToPointF(ControlPoints[1]));
            if (r.Width > 0 && r.Height > 0)
                g.DrawEllipse(LinePen.GetPen(), r);
        }
    }

    /// <summary>The circle round its first point through its second.</summary>
    public class CircleObject : BaseObject
    {
        public override void Draw(Graphics g)
        {
            base.Draw(g);
            PointF c = ToPointF(ControlPoints[0]);
            Shapes.Circle(g, LinePen.GetPen(), c, Dist(c, ToPointF(ControlPoints[1])));
        }
    }

    /// <summary>The half circle over the segment between its two points.</summary>
    public class XArcObject : BaseObject
    {
        public override void Draw(Graphics g)
        {
            base.Draw(g);
            PointF a = ToPointF(ControlPoints[0]), b = ToPointF(ControlPoints[1]);
            float r = (float)Dist(a, b) / 2;
            if (r > 0)
                g.DrawArc(LinePen.GetPen(), (a.X + b.X) / 2 - r, (a.Y + b.Y) / 2 - r, 2 * r, 2 * r,
                    (float)(Math.Atan2(b.Y - a.Y, b.X - a.X) * 180 / Math.PI), 180);
        }
    }

    /// <summary>The two diagonals of the rectangle spanned by its points.</summary>
    public class CrossObject : BaseObject
    {
        public override void Draw(Graphics g)
        {
            base.Draw(g);
            PointF a = ToPointF(ControlPoints[0]), b = ToPointF(ControlPoints[1]);
            g.DrawLine(LinePen.GetPen(), a, b);
            g.DrawLine(LinePen.GetPen(), a.X, b.Y, b.X, a.Y);
        }
    }

    /// <summary>Vertical lines repeating the distance between its two points across the area.</summary>
    public class CycleObject : BaseObject
    {
        public override void Draw(Graphics g)
        {
            base.Draw(g);
            PointF a = ToPointF(ControlPoints[0]), b = ToPointF(ControlPoints[1]);
            float step = Math.Abs(b.X - a.X);
            for (float x = a.X; step >= 1 && x <= Area.Rect.Right; x += step)
                g.DrawLine(LinePen.GetPen(), x, Area.Rect.Top, x, Area.Rect.Bottom);
        }
    }

    /// <summary>Vertical lines at its two points with the number of bars between them.</summary>
    public class CycleCounterObject : BaseObject
    {
        public override void Draw(Graphics g)
        {
            base.Draw(g);
            PointF a = ToPointF(ControlPoints[0]), b = ToPointF(ControlPoints[1]);
            FormulaChart chart = Area.Canvas.Chart;
            int bars = Math.Abs(chart.GetHitInfo(b.X, b.Y).CursorPos - chart.GetHitInfo(a.X, a.Y).CursorPos);
            g.DrawLine(LinePen.GetPen(), a.X, Area.Rect.Top, a.X, Area.Rect.Bottom);
            g.DrawLine(LinePen.GetPen(), b.X, Area.Rect.Top, b.X, Area.Rect.Bottom);
            g.DrawString(bars.ToString(), Shapes.Font, Brushes.Black, (a.X + b.X) / 2, Area.Rect.Top + 2);
        }
    }

    /// <summary>Circles round its first point at Fibonacci ratios of the distance to its second.</summary>
    public class FibonacciCircleObject : BaseObject
    {
        public override void Draw(Graphics g)
        {
            base.Draw(g);
            PointF c = ToPointF(ControlPoints[0]);
            double r = Dist(c, ToPointF(ControlPoints[1]));
            foreach (double ratio in new[] { 0.382, 0.5, 0.618, 1, 1.618 })
                Shapes.Circle(g, LinePen.GetPen(), c, r * ratio);
        }
    }

    /// <summary>A grid over the area with the spacing between its two points, through its first.</summary>
    public class GridObject : BaseObject
    {
        public override void Draw(Graphics g)
        {
            base.Draw(g);
            PointF a = ToPointF(ControlPoints[0]), b = ToPointF(ControlPoints[1]);
            float dx = Math.Abs(b.X - a.X), dy = Math.Abs(b.Y - a.Y);
            Rectangle r = Area.Rect;
            if (dx < 1 || dy < 1)
                return;
            for (float x = a.X - (float)Math.Floor((a.X - r.Left) / dx) * dx; x <= r.Right; x += dx)
                g.DrawLine(LinePen.GetPen(), x, r.Top, x, r.Bottom);
            for (float y = a.Y - (float)Math.Floor((a.Y - r.Top) / dy) * dy; y <= r.Bottom; y += dy)
                g.DrawLine(LinePen.GetPen(), r.Left, y, r.Right, y);
        }
    }

    /// <summary>The least-squares line of the closes of the bars between its two points.</summary>
    public class LinearRegressionObject : BaseObject
    {
        public override void Draw(Graphics g)
        {
            base.Draw(g);
            FormulaChart chart = Area.Canvas.Chart;
            PointF a = ToPointF(ControlPoints[0]), b = ToPointF(ControlPoints[1]);
            int i0 = chart.GetHitInfo(a.X, a.Y).CursorPos, i1 = chart.GetHitInfo(b.X, b.Y).CursorPos;
            int from = Math.Min(i0, i1), to = Math.Max(i0, i1);
            double[] close = chart.DataProvider["CLOSE"];
            var bars = Enumerable.Range(from, to - from + 1).Where(i => !double.IsNaN(close[i])).ToArray();
            if (bars.Length < 2)
                return;
            double mx = bars.Average(), my = bars.Average(i => close[i]);
            double slope = bars.Sum(i => (i - mx) * (close[i] - my)) / bars.Sum(i => (i - mx) * (i - mx));
            g.DrawLine(LinePen.GetPen(), chart.IndexToX(from), Area.AxisY.CalcY(my + slope * (from - mx)),
                chart.IndexToX(to), Area.AxisY.CalcY(my + slope * (to - mx)));
        }
    }

    /// <summary>A horizontal line at its point's price across the area, with the price.</summary>
    public class PriceLineObject : BaseObject
    {
        public override int ControlPointNum
        {
            get { return 1; }
        }

        public override void Draw(Graphics g)
        {
            base.Draw(g);
            PointF p = ToPointF(ControlPoints[0]);
            g.DrawLine(LinePen.GetPen(), Area.Rect.Left, p.Y, Area.Rect.Right, p.Y);
            g.DrawString(ControlPoints[0].Y.ToString("0.##"), Shapes.Font, Brushes.Black, Area.Rect.Right - 40, p.Y - 14);
        }
    }

    /// <summary>A sine wave across the area through its first point, peaking at its second.</summary>
    public class SinObject : BaseObject
    {
        public override void Draw(Graphics g)
        {
            base.Draw(g);
            PointF a = ToPointF(ControlPoints[0]), b = ToPointF(ControlPoints[1]);
            float quarter = b.X - a.X;
            if (Math.Abs(quarter) < 1)
                return;
            var wave = Enumerable.Range(0, Area.Rect.Width / 2 + 1).Select(i => Area.Rect.Left + 2f * i)
                .Select(x => new PointF(x, a.Y + (b.Y - a.Y) * (float)Math.Sin(Math.PI / 2 * (x - a.X) / quarter))).ToArray();
            g.DrawLines(LinePen.GetPen(), wave);
        }
    }

    /// <summary>An Archimedean spiral of two turns round its first point, passing its second after one.</summary>
    public class SpiralObject : BaseObject
    {
        public override void Draw(Graphics g)
        {
            base.Draw(g);
            PointF c = ToPointF(ControlPoints[0]), b = ToPointF(ControlPoints[1]);
            double r = Dist(c, b), start = Math.Atan2(b.Y - c.Y, b.X - c.X);
            var spiral = Enumerable.Range(0, 126).Select(i => i * 0.1)
                .Select(t => new PointF(c.X + (float)(r * t / (2 * Math.PI) * Math.Cos(start + t)), c.Y + (float)(r * t / (2 * Math.PI) * Math.Sin(start + t)))).ToArray();
            g.DrawLines(LinePen.GetPen(), spiral);
        }
    }

    /// <summary>The triangle of its three points.</summary>
    public class TriangleObject : BaseObject
    {
        public override int ControlPointNum
        {
            get { return 3; }
        }

        public override void Draw(Graphics g)
        {
            base.Draw(g);
            g.DrawPolygon(LinePen.GetPen(), ToPoints(ControlPoints));
        }
    }

    /// <summary>A polyline through its points, each labelled over it.</summary>
    public class LabeledLinesObject : BaseObject
    {
        protected virtual string[] Labels
        {
            get { return new string[0]; }
        }

        public override void Draw(Graphics g)
        {
            base.Draw(g);
            PointF[] p = ToPoints(ControlPoints);
            g.DrawLines(LinePen.GetPen(), p);
            string[] labels = Labels;
            for (int i = 0; i < p.Length && i < labels.Length; i++)
                g.DrawString(labels[i], Shapes.Font, Brushes.Black, p[i].X, p[i].Y - 14);
        }
    }

    /// <summary>Head and shoulders: left shoulder, neck, head, neck, right shoulder, and the neck line.</summary>
    public class HeadShoulderObject : LabeledLinesObject
    {
        public override int ControlPointNum
        {
            get { return 5; }
        }

        /// <summary>The labels of every head and shoulders drawing, in the program's language.</summary>
        public static string LeftShoulderText { get; set; } = "Left Shoulder";
        public static string HeadText { get; set; } = "Head";
        public static string RightShoulderText { get; set; } = "Right Shoulder";

        protected override string[] Labels
        {
            get { return new[] { LeftShoulderText, "", HeadText, "", RightShoulderText }; }
        }

        public override void Draw(Graphics g)
        {
            base.Draw(g);
            g.DrawLine(LinePen.GetPen(), ToPointF(ControlPoints[1]), ToPointF(ControlPoints[3]));
        }
    }

    /// <summary>The ABCD pattern: four points joined, labelled A to D.</summary>
    public class ABCDPatternObject : LabeledLinesObject
    {
        public override int ControlPointNum
        {
            get { return 4; }
        }

        protected override string[] Labels
        {
            get { return new[] { "A", "B", "C", "D" }; }
        }
    }

    /// <summary>A text at its point.</summary>
    public class LabelObject : BaseObject
    {
        public LabelObject()
        {
            Text = "Label";
            ObjectFont = new FontMapper("Tahoma", 9);
        }

        public override int ControlPointNum
        {
            get { return 1; }
        }

        public string Text { get; set; }
        public FontMapper ObjectFont { get; set; }

        public override void Draw(Graphics g)
        {
            base.Draw(g);
            using (Brush brush = ObjectFont.TextBrush.GetBrush())
                g.DrawString(Text, ObjectFont.TextFont, brush, ToPointF(ControlPoints[0]));
        }
    }

    /// <summary>Held: whether an image keeps its size (Fixed) or follows the chart's scale.</summary>
    public enum ImageType { Fixed, InScale }

    /// <summary>An image file drawn at its point at its own size, Alpha (0-255) opaque; a frame while there is none.</summary>
    public class ImageObject : BaseObject
    {
        string imageFile;
        Image image;

        public ImageObject()
        {
            Alpha = 255;
        }

        public override int ControlPointNum
        {
            get { return 1; }
        }

        public int Alpha { get; set; }
        public ImageType ImageType { get; set; }

        /// <summary>Init method of the fixed image entry.</summary>
        public void FixedImage()
        {
            ImageType = ImageType.Fixed;
        }

        public string ImageFile
        {
            get { return imageFile; }
            set
            {
                imageFile = value;
                image = File.Exists(value) ? Image.FromFile(value) : null;
            }
        }

        Rectangle Bounds()
        {
            PointF p = ToPointF(ControlPoints[0]);
            return new Rectangle((int)p.X, (int)p.Y, image == null ? 32 : image.Width, image == null ? 32 : image.Height);
        }

        public override bool InObject(int X, int Y)
        {
            return Bounds().Contains(X, Y);
        }

        public override void Draw(Graphics g)
        {
            base.Draw(g);
            Rectangle r = Bounds();
            if (image == null)
            {
                g.DrawRectangle(LinePen.GetPen(), r);
                return;
            }
            using (var attributes = new ImageAttributes())
            {
                attributes.SetColorMatrix(new ColorMatrix { Matrix33 = Alpha / 255f });
                g.DrawImage(image, r, 0, 0, image.Width, image.Height, GraphicsUnit.Pixel, attributes);
            }
        }
    }
}
