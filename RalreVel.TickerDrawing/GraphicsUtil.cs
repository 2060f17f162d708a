/*
 * Static geometry and GDI+ helpers for chart drawing objects. They cover turning a pixel into a
 * chart date, line, segment and circle intersections, point-to-line distance, arcs through two
 * points, and painting rounded rectangles, centred text and soft bands around a line.
 * DrawRoundedRect, DrawCenteredText and both DrawShadingAroundLine overloads set SmoothingMode on
 * the Graphics they receive and leave it set. The band shape comes from GetParallelLine offsetting
 * the line to each side, with AddArc capping each end. AddArc and DrawArc share the private
 * GetSlope, OffsetPointsByAngle and PointDistance helpers to find the arc centre. ArcF,
 * PricedPointF and Line are small holders nested in the class.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Drawing;
using RalreVel.TickerForm;

namespace RalreVel.TickerDrawing
{
    public static class GraphicsUtil
    {
        /// <summary>
        /// Maps a pixel to a chart point. GetHitInfo picks the bar under the pixel, and its
        /// CursorPos indexes the DATE series to get the date. The second ObjectPoint value is
        /// always 0, so only the date carries information from the pixel.
        /// </summary>
        public static ObjectPoint ToObjectPoint(PointF pf, FormulaChart ch)
        {
            FormulaHitInfo hi = ch.GetHitInfo(pf.X, pf.Y);
            double p = 0;
            double d = ch.DataProvider["DATE"][hi.CursorPos];
            return new ObjectPoint(d, p);
        }

        /// <summary>
        /// Returns the point that lies distance pixels from a, in the direction of b, with both
        /// coordinates truncated to whole numbers. b only sets the direction, so the result can lie
        /// beyond b. Example: a (0,0), b (3,4), distance 10 gives length 5 and scale 2, so the
        /// result is (6,8).
        /// </summary>
        public static PointF GetRayAcrossPoints(PointF a, PointF b, int distance)
        {
            double dx = b.X - a.X;
            double dy = b.Y - a.Y;
            double dz = distance / Math.Sqrt((dx * dx) + (dy * dy));
            dx *= dz;
            dy *= dz;
            return new PointF((int)(a.X + dx), (int)(a.Y + dy));
        }

        /// <summary>
        /// Y-intercept b of the line y = m x + b through both points, computed as b = y1 - m x1.
        /// Example: (0,1) and (2,5) give slope 2 and intercept 1. A vertical pair divides by zero
        /// in float arithmetic, which yields infinity or NaN rather than an exception.
        /// </summary>
        public static float GetLineYIntesept(PointF p1, PointF p2)
        {
            float slope = (p2.Y - p1.Y) / (p2.X - p1.X);
            return p1.Y - slope * p1.X;
            
        }
        /// <summary>
        /// Intersects the two infinite lines through p1-p2 and p3-p4 using slope-intercept form, so
        /// the result may lie outside both segments. Example: (0,0)-(2,2) and (0,2)-(2,0) give
        /// slopes 1 and -1 and intercepts 0 and 2. Then x = (2 - 0) / (1 - -1) = 1 and y = 1.
        /// </summary>
        public static PointF FindIntersectionFast(PointF p1, PointF p2, PointF p3, PointF p4)
        {
            float slope1 = (p2.Y - p1.Y) / (p2.X - p1.X);
            float slope2 = (p4.Y - p3.Y) / (p4.X - p3.X);

            var b1 = GetLineYIntesept(p1, p2);
            var b2 = GetLineYIntesept(p3, p4);

            // Parallel, distinct lines return PointF.Empty, which is (0,0).
            if (slope1 == slope2 && b1 != b2)
                return PointF.Empty;

            float x = (b2 - b1) / (slope1 - slope2);
            float y = slope1 * x + b1;

            return new PointF(x, y);
        }
        /// <summary>
        /// Tests one segment against the other at pixel resolution. It solves both segments'
        /// parameters, clamps each to its segment, and returns the point only when the two clamped
        /// points fall in the same whole-number cell; otherwise it returns PointF.Empty. Example:
        /// (0,0)-(4,4) against (0,4)-(4,0) gives denominator 32, t1 = 16/32 = 0.5 and t2 = -16/-32
        /// = 0.5. Both points are (2,2), so (2,2) is returned.
        /// </summary>
        public static PointF FindIntersection(PointF p1, PointF p2,
            PointF p3, PointF p4)
        {
            float dx12 = p2.X - p1.X;
            float dy12 = p2.Y - p1.Y;
            float dx34 = p4.X - p3.X;
            float dy34 = p4.Y - p3.Y;
            // Negated 2D cross product of the two direction vectors; it is zero when the segments
            // are parallel.
            float denominator = (dy12 * dx34 - dx12 * dy34);

            float t1;
            try
            {
                // t1 is the fraction along p1-p2 where the infinite lines cross: 0 at p1, 1 at p2.
                t1 = ((p1.X - p3.X) * dy34 + (p3.Y - p1.Y) * dx34) / denominator;
            }
            catch
            {
                return PointF.Empty;
            }
            // t2 is the matching fraction along p3-p4: 0 at p3, 1 at p4.
            float t2 = ((p3.X - p1.X) * dy12 + (p1.Y - p3.Y) * dx12) / -denominator;

            // Clamping turns a crossing beyond a segment's end into that end point. Segments that
            // do not reach each other then yield points in different cells, unless their ends lie
            // within the same cell.
            if (t1 < 0) t1 = 0; else if (t1 > 1) t1 = 1;
            if (t2 < 0) t2 = 0; else if (t2 > 1) t2 = 1;

            PointF a = new PointF(p1.X + dx12 * t1, p1.Y + dy12 * t1);
            PointF b = new PointF(p3.X + dx34 * t2, p3.Y + dy34 * t2);

            // Truncation toward zero compares whole-pixel cells. Points almost one pixel apart can
            // still match, while two close points on either side of a whole number do not.
            if ((int)b.X == (int) a.X && (int) b.Y == (int) a.Y)
            {
                return a;
            }

            return  PointF.Empty;
        }

        /// <summary>
        /// Builds a GDI+ arc centred on c. The distance to p1 sets the radius and p1's direction
        /// sets the start angle; p2 contributes only its direction, so it need not lie on the
        /// circle. Example: c (0,0), p1 (10,0), p2 (0,10) give radius 10, bounding square
        /// (-10,-10,20,20), start 0, end 90 and sweep 90.
        /// </summary>
        public static ArcF CalculateArc(PointF c, PointF p1, PointF p2)
        {
            float x1 = c.X;
            float y1 = c.Y;
            float x2 = p1.X;
            float y2 = p1.Y;
            float x3 = p2.X;
            float y3 = p2.Y;
            // Radius truncated to whole pixels; left and top below are the top-left corner of the
            // bounding square.
            float radius = (int)Math.Sqrt((x2 - x1) * (x2 - x1) + (y2 - y1) * (y2 - y1)); //radius for both points
            float left = x1 - radius;
            float top = y1 - radius; 
            float width = 2 * radius;
            float height = 2 * radius;
            // Atan2 on screen coordinates, where Y grows downward, gives angles that increase
            // clockwise, matching the convention DrawArc uses. Values lie in -180..180 and are
            // truncated to whole degrees.
            float StartAngleDeg = (int)((180 / Math.PI) * Math.Atan2(y2 - y1, x2 - x1));
            // ArcF's SweepAngle is the span from the start angle to this absolute end angle.
            float EndAngleDeg = (int)((180 / Math.PI) * Math.Atan2(y3 - y1, x3 - x1));
           
            
            // The sweep is end minus start, so it can be negative, which draws counter-clockwise,
            // and it ranges over -360..360.
            return new ArcF( new RectangleF(new PointF(left,top), new SizeF(width,height)), StartAngleDeg, EndAngleDeg - StartAngleDeg);
        }

        /// <summary>
        /// Intersects circle (cx0,cy0,radius0) with circle (cx1,cy1,radius1) and returns how many
        /// points were found. Example: centres (0,0) and (6,0) with radii 5 and 5 give dist 6, a 3,
        /// h 4 and midpoint (3,0). The points are (3,-4) and (3,4), and the result is 2.
        /// </summary>
        public static int FindCircleCircleIntersections(float cx0, float cy0, float radius0,
            float cx1, float cy1, float radius1,
            out PointF intersection1, out PointF intersection2)
        {
            float dx = cx0 - cx1;
            float dy = cy0 - cy1;
            double dist = Math.Sqrt(dx * dx + dy * dy);

            // Returns no points when the circles are too far apart, one lies inside the other, or
            // they coincide. Concentric circles with different radii are caught by the second
            // test. Both out points are NaN in these cases.
            if (dist > radius0 + radius1
                || dist < Math.Abs(radius0 - radius1)
                || (dist == 0 && radius0 == radius1))
            {
                intersection1 = new PointF(float.NaN, float.NaN);
                intersection2 = new PointF(float.NaN, float.NaN);
                return 0;
            }

            // a is the distance from the first centre to the chord's midpoint, measured along the
            // line of centres. h is half the chord's length.
            double a = (radius0 * radius0 - radius1 * radius1 + dist * dist) / (2 * dist);
            double h = Math.Sqrt(radius0 * radius0 - a * a);

            double cx2 = cx0 + a * (cx1 - cx0) / dist;
            double cy2 = cy0 + a * (cy1 - cy0) / dist;

            // The two points sit h away from that midpoint, perpendicular to the line of centres,
            // one on each side.
            intersection1 = new PointF((float)(cx2 + h * (cy1 - cy0) / dist),
                (float)(cy2 - h * (cx1 - cx0) / dist));
            intersection2 = new PointF((float)(cx2 - h * (cy1 - cy0) / dist),
                (float)(cy2 + h * (cx1 - cx0) / dist));

            // Only exact outer tangency reports 1, and both out points are then the same. Inner
            // tangency passes the checks above and still returns 2.
            if (dist == radius0 + radius1)
                return 1;
            return 2;
        }

        /// <summary>
        /// Rectangle and angles for Graphics.DrawArc. The third constructor argument is stored as
        /// the sweep, and CalculateArc passes a sweep there.
        /// </summary>
        public class ArcF
        {
            public ArcF(RectangleF rect, float sa, float ea)
            {
                Rect = rect;
                StartAngle = sa;
                SweepAngle = ea;
            }
            public RectangleF Rect { get; set; }
            public float StartAngle { get; set; }
            public float SweepAngle { get; set; }

            public void Draw(Pen p, Graphics g)
            {
                g.DrawArc(p, Rect, StartAngle, SweepAngle);
            }
        }

        /// <summary>
        /// Screen X/Y paired with a price and a date value.
        /// </summary>
        public class PricedPointF
        {
            /// <summary>
            /// Sentinel with all four values -1. isEmpty is true only for a point equal to it in
            /// every field, so an instance from the parameterless constructor (all zeros) is not
            /// empty.
            /// </summary>
            public static readonly PricedPointF Empty = new PricedPointF(-1, -1, -1, -1);
            
            public float X
            {
                get;
                set;
            }


            public float Y
            {
                get;
                set;
            }


            public double Price
            {
                get;
                set;
            }

            public double Date
            {
                get;
                set;
            }

            public bool isEmpty { get { return Equals(Empty); } }

			public PricedPointF()
			{
			}

            public PricedPointF(float x, float y, double price, double date)
            {
                X = x;
                Y = y;
                Price = price;
                Date = date;
            }

            public PricedPointF(PointF point, double price, double date)
            {
                X = point.X;
                Y = point.Y;
                Price = price;
                Date = date;
            }

            /// <summary>
            /// Both Dist overloads measure pixel distance between screen positions; Price and Date
            /// are ignored.
            /// </summary>
            public static double Dist(PricedPointF p1, PricedPointF p2)
            {
                double dx = p1.X - p2.X;
                double dy = p1.Y - p2.Y;
                return Math.Sqrt(dx * dx + dy * dy);
            }

            public static double Dist(PointF p1, PricedPointF p2)
            {
                double dx = p1.X - p2.X;
                double dy = p1.Y - p2.Y;
                return Math.Sqrt(dx * dx + dy * dy);
            }

            /// <summary>
            /// Value equality over all four fields, using exact float and double comparison.
            /// Anything that is not a PricedPointF, including null, compares unequal.
            /// </summary>
            public override bool Equals(object obj)
            {
                
                if (obj is PricedPointF)
                {
                    var o = (PricedPointF) obj;

                    return o.X == X && o.Y == Y && o.Price == Price && o.Date == Date;
                }
                
                return false;
            }

            public override int GetHashCode()
            {
                return base.GetHashCode();
            }
        }

        /// <summary>
        /// Two-point line used by GetParallelLine and by the band builders.
        /// </summary>
        public class Line
        {
            /// <summary>
            /// Shared instance behind Line.Empty. Its points are settable, so changing them changes
            /// Empty for every caller.
            /// </summary>
            static Line empty = new Line(PointF.Empty, PointF.Empty);


            public Line(PointF p1, PointF p2)
            {
                Point1 = p1;
                Point2 = p2;
            }
            public PointF Point1 { get; set; }

            public PointF Point2 { get; set; }

            /// <summary>
            /// Checks only Point1: any line whose first point is (0,0) reports empty, whatever
            /// Point2 is.
            /// </summary>
            public bool IsEmpty { get { return Point1.IsEmpty; } }
            public static Line Empty { get { return empty; } }

            /// <summary>
            /// Dot product of AB with BC (not AC). LineToPointDistance2D uses it to tell whether C
            /// lies past B in the direction from A.
            /// </summary>
            public static double DotProduct(PointF pointA, PointF pointB, PointF pointC)
            {
                 double[] AB = new double[2];
                 double[] BC = new double[2];
                 AB[0] = pointB.X - pointA.X;
                 AB[1] = pointB.Y - pointA.Y;
                 BC[0] = pointC.X - pointB.X;
                 BC[1] = pointC.Y - pointB.Y;
                return AB[0] * BC[0] + AB[1] * BC[1];
             }

            /// <summary>
            /// Cross product of AB and AC. Its sign tells which side of line AB point C is on, zero
            /// meaning on the line, and its size is twice the area of triangle ABC.
            /// </summary>
            public static double CrossProduct(PointF pointA, PointF pointB, PointF pointC)
            {
                 double[] AB = new double[2];
                 double[] AC = new double[2];
                 AB[0] = pointB.X - pointA.X;
                 AB[1] = pointB.Y - pointA.Y;
                 AC[0] = pointC.X - pointA.X;
                 AC[1] = pointC.Y - pointA.Y;
                return AB[0] * AC[1] - AB[1] * AC[0];
             }

            /// <summary>
            /// Distance from C to the infinite line AB, or to segment AB when isSegment is set.
            /// Example: A (0,0), B (10,0), C (5,3) gives cross 30 divided by length 10, which is 3.
            /// With isSegment and C (13,4), AB·BC = 30 &gt; 0, so the distance to B, 5, is returned
            /// instead.
            /// </summary>
            public static double LineToPointDistance2D(PointF pointA, PointF pointB, PointF pointC, bool isSegment = false)
            {
                 // Signed perpendicular distance; the sign is dropped on return.
                 double dist = CrossProduct(pointA, pointB, pointC) / GraphicsUtil.Distance(pointA, pointB);
                 if (isSegment)
                {
                      double dot1 = DotProduct(pointA, pointB, pointC);
                      if (dot1 > 0)
                          return GraphicsUtil.Distance(pointB, pointC);

                       // BA·AC positive means C lies before A, so A is the nearest point of the
                       // segment.
                       double dot2 = DotProduct(pointB, pointA, pointC);
                      if (dot2 > 0)
                          return GraphicsUtil.Distance(pointA, pointC);
                 }

                return Math.Abs(dist);
             }
         }

        /// <summary>
        /// Euclidean pixel distance, used by Line and by the band builders.
        /// </summary>
        public static double Distance(PointF p1, PointF p2)
        {
            double dx = p1.X - p2.X;
            double dy = p1.Y - p2.Y;
            return Math.Sqrt(dx * dx + dy * dy);
        }

        /// <summary>
        /// Returns the point at 30 degrees on the ellipse inscribed in rect. With Y growing
        /// downward, the positive sine places it right of and below the centre. Example: rect
        /// (0,0,100,50) has centre (50,25) and radii 50 and 25, giving a point of about (93.3,
        /// 37.5).
        /// </summary>
        public static PointF GetPointFromEllipse(float angle, RectangleF rect)
        {
            float rx = rect.Width / 2;
            float ry = rect.Height / 2;
            float angleDeg = 30;//30 is beginning of not evenly curved part of ellipse
            PointF center = new PointF(rect.X + rx, rect.Y + ry);
            PointF pt = new PointF(center.X + rx * (float)Math.Cos(angleDeg * Math.PI / 180),
                center.Y + ry * (float)Math.Sin(angleDeg * Math.PI / 180));

            return pt;
        }

        /// <summary>
        /// Compares against the squared radius inclusively, so points exactly on the edge count as
        /// inside.
        /// </summary>
        public static bool IsPointInCircle(float x, float y, float center_x, float center_y, float radius)
        {
            return Math.Pow(x - center_x, 2) + Math.Pow(y - center_y, 2) <= Math.Pow(radius, 2);
        }

        /// <summary>
        /// Uses exact equality of squared distances, so only points at exactly radius squared
        /// match, such as lattice points when the centre and radius are whole numbers.
        /// </summary>
        public static bool IsPointOnCircle(float x, float y, float center_x, float center_y, float radius)
        {
            return Math.Pow(x - center_x, 2) + Math.Pow(y - center_y, 2) == Math.Pow(radius, 2);
        }

        /// <summary>
        /// Scans the bounding square in one-pixel steps, starting at centre minus radius and
        /// stopping before centre plus radius, so the right and bottom extremes are never tested.
        /// Example: radius 1 at (0,0) tests x and y in {-1, 0} and returns (-1,0), (0,-1) and
        /// (0,0).
        /// </summary>
        public static PointF[] GetAllPointsInCircle(float radius, PointF center)
        {
            List<PointF> points = new List<PointF>();
            RectangleF bounds = new RectangleF(center.X - radius, center.Y - radius, radius * 2, radius * 2);
            for (float xx = bounds.X; xx < bounds.X + bounds.Width; xx++)
                for (float yy = bounds.Y; yy < bounds.Y + bounds.Height; yy++)
                    if (IsPointInCircle(xx, yy, center.X, center.Y, radius))
                        points.Add(new PointF(xx, yy));
            return points.ToArray();
        }

        /// <summary>
        /// Same scan with the exact on-circle test. Example: radius 5 at (0,0) includes (-3,4)
        /// because 9 + 16 = 25, but not (5,0), because x stops at 4.
        /// </summary>
        public static PointF[] GetAllPointsOnCircle(float radius, PointF center)
        {
            List<PointF> points = new List<PointF>();
            RectangleF bounds = new RectangleF(center.X - radius, center.Y - radius, radius * 2, radius * 2);
            for (float xx = bounds.X; xx < bounds.X + bounds.Width; xx++)
                for (float yy = bounds.Y; yy < bounds.Y + bounds.Height; yy++)
                    if (IsPointOnCircle(xx, yy, center.X, center.Y, radius))
                        points.Add(new PointF(xx, yy));
            return points.ToArray();
        }

        /// <summary>
        /// Outlines, and fills when fillBrush is given, a rectangle whose corners are quarter
        /// ellipses. Each corner ellipse is 2 x cornerRation of the width wide and 2 x cornerRation
        /// of the height tall. Example: 100 by 40 at ratio 0.2 gives corner ellipses 40 by 16; at
        /// 0.5 the arcs meet and no straight edges remain.
        /// </summary>
        public static void DrawRoundedRect(Graphics g, RectangleF rect, Pen pen, Brush fillBrush = null, 
            float cornerRation = 0.2f)
        {
            float roundedCornersWidth = rect.Width * cornerRation;
            float roundedCornersheight = rect.Height * cornerRation;

            using (System.Drawing.Drawing2D.GraphicsPath path = new System.Drawing.Drawing2D.GraphicsPath())
            {
                // Corners are added clockwise from the top-left, each a 90-degree arc.
                // GraphicsPath joins consecutive arcs with straight edges, and CloseFigure adds
                // the left edge.
                path.AddArc(rect.X, rect.Y, roundedCornersWidth * 2, roundedCornersheight * 2, -180, 90);
                path.AddArc(rect.X + rect.Width - roundedCornersWidth * 2, rect.Y,
                    roundedCornersWidth * 2, roundedCornersheight * 2, 270, 90);
                path.AddArc(rect.X + rect.Width - roundedCornersWidth * 2, rect.Y + rect.Height - roundedCornersheight * 2,
                    roundedCornersWidth * 2, roundedCornersheight * 2, 0, 90);
                path.AddArc(rect.X, rect.Y + rect.Height - roundedCornersheight * 2,
                    roundedCornersWidth * 2, roundedCornersheight * 2, 90, 90);
                path.CloseFigure();
                // Sets the caller's Graphics to HighQuality smoothing and leaves it that way.
                g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality;
                // The fill goes first so the outline is painted over the fill's edge.
                if(fillBrush != null)
                    g.FillPath(fillBrush, path);
                g.DrawPath(pen, path);
            }
        }

        /// <summary>
        /// Fills text centred in bounds by building the glyph outline with em size size, taking
        /// only the family and style from font. It then measures the outline's actual bounds and
        /// translates the outline into place.
        /// </summary>
        public static void DrawCenteredText(Graphics canvas, Font font, float size, Rectangle bounds, string text, Brush brush)
        {
            using ( var fontPath = new System.Drawing.Drawing2D.GraphicsPath())
            {
                // You need to create the fontPath at 0,0
                fontPath.AddString(text, font.FontFamily, (int)font.Style, size,
                    new Point(0, 0), StringFormat.GenericTypographic);

                // but then you need to transform it to get it to where you want
                var r = Rectangle.Round(fontPath.GetBounds());

                // Centres the measured box, subtracts the box's own left/top offset from the
                // origin, and uses integer division. Example: bounds (10,10,100,40) with glyph box
                // (2,5,50,20) gives x = 10 + (50 - 25) - 2 = 33 and y = 10 + (20 - 10) - 5 = 15.
                var p = new Point(
                    bounds.Left + ((bounds.Width / 2) - (r.Width / 2)) - r.Left,
                    bounds.Top + ((bounds.Height / 2) - (r.Height / 2)) - r.Top
                    );

                var transform = new System.Drawing.Drawing2D.Matrix();
                transform.Translate(p.X, p.Y);
                fontPath.Transform(transform);
                // Sets the caller's Graphics to AntiAlias and leaves it that way.
                canvas.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias;
                canvas.FillPath(brush, fontPath);
            }
        }

        /// <summary>
        /// Inverts each colour channel and returns an opaque colour, dropping the input's alpha.
        /// Example: (10,200,255) becomes (245,55,0).
        /// </summary>
        public static Color NegateColor(Color c)
        {
            return Color.FromArgb(255 - c.R, 255 - c.G, 255 - c.B);
        }


        /// <summary>
        /// Returns a copy of the segment shifted offsetPixels along the unit normal (y, -x) of its
        /// direction. On screen, a positive offset moves a left-to-right segment up. Example:
        /// (0,0)-(10,0) with offset 7 gives (0,-7)-(10,-7).
        /// </summary>
        public static Line GetParallelLine(PointF p1, PointF p2, float offsetPixels )
        {
            float x2 = p2.X - p1.X;
            float y2 = p2.Y - p1.Y;

            float x1 = y2;
            float y1 = -x2;

            // Normalising to unit length makes the shift exactly offsetPixels, whatever the
            // segment's length.
            float dist = (float) Math.Sqrt(x1 * x1 + y1 * y1);
            x1 /= dist;
            y1 /= dist;

            // Multiply by the distance we want.
            x1 *= offsetPixels;
            y1 *= offsetPixels;

            PointF q1 = new PointF(p1.X + x1, p1.Y + y1);
            PointF q2 = new PointF(p2.X + x1 , p2.Y + y1);

            return new Line(q1, q2);
        }

        /// <summary>
        /// Returns a stadium-shaped outline 7 pixels to either side of p1-p2, with semicircular
        /// ends. The caller owns the path and must dispose it.
        /// </summary>
        public static System.Drawing.Drawing2D.GraphicsPath GetShadingAroundLine(PointF p1, PointF p2)
        {
            System.Drawing.Drawing2D.GraphicsPath path = new System.Drawing.Drawing2D.GraphicsPath();
            var p1p = GraphicsUtil.GetParallelLine(p1, p2, 7);
            var p2p = GraphicsUtil.GetParallelLine(p1, p2, -7);
            // The chord between the offset start points is 14 long and the radius is half of that,
            // so AddArc centres the cap on the chord's midpoint. The opposite Clockwise flags make
            // both caps bulge outward: for (0,0)-(10,0) they curve round x = -7 and x = 17.
            AddArc(path, p1p.Point1, p2p.Point1, (float)GraphicsUtil.Distance(p1p.Point1, p2p.Point1) / 2, false);
            path.AddLine(p2p.Point1, p2p.Point2);
            AddArc(path, p1p.Point2, p2p.Point2, (float)GraphicsUtil.Distance(p1p.Point2, p2p.Point2) / 2, true);
            path.AddLine(p1p.Point2, p1p.Point1);
            return path;
        }

        /// <summary>
        /// Fills a prebuilt band with a path gradient: alpha 50 at the centre and alpha 60 at the
        /// edge, both using shadingColor's RGB. shadingColor's own alpha is ignored. Sets AntiAlias
        /// on the caller's Graphics.
        /// </summary>
        public static void DrawShadingAroundLine(Graphics g, System.Drawing.Drawing2D.GraphicsPath path, Color shadingColor)
        {
            g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias;
            using (System.Drawing.Drawing2D.PathGradientBrush brush = new System.Drawing.Drawing2D.PathGradientBrush(path))
            {
                brush.CenterColor = Color.FromArgb(50,
                    shadingColor.R, shadingColor.G, shadingColor.B);
                brush.SurroundColors = new Color[] { Color.FromArgb(60,
                    shadingColor.R, shadingColor.G, shadingColor.B) };
                g.FillPath(brush, path);
            }
        }
        
        /// <summary>
        /// Same fill as the path overload, but builds and disposes its own band, 5 pixels to each
        /// side instead of 7.
        /// </summary>
        public static void DrawShadingAroundLine(Graphics g, PointF p1, PointF p2, Color shadingColor)
        {
            g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias;
            using (System.Drawing.Drawing2D.GraphicsPath path = new System.Drawing.Drawing2D.GraphicsPath())
            {
                var p1p = GraphicsUtil.GetParallelLine(p1, p2, 5);
                var p2p = GraphicsUtil.GetParallelLine(p1, p2, -5);
                AddArc(path, p1p.Point1, p2p.Point1, (float)GraphicsUtil.Distance(p1p.Point1, p2p.Point1) / 2, false);
                path.AddLine(p2p.Point1, p2p.Point2);
                AddArc(path, p1p.Point2, p2p.Point2, (float)GraphicsUtil.Distance(p1p.Point2, p2p.Point2) / 2, true);
                path.AddLine(p1p.Point2, p1p.Point1);
                using (System.Drawing.Drawing2D.PathGradientBrush brush = new System.Drawing.Drawing2D.PathGradientBrush(path))
                {
                    brush.CenterColor = Color.FromArgb(50, 
                        shadingColor.R, shadingColor.G, shadingColor.B);
                    brush.SurroundColors = new Color[] { Color.FromArgb(60, 
                        shadingColor.R, shadingColor.G, shadingColor.B)};
                    g.FillPath(brush, path);
                }

            }
        }

        /// <summary>
        /// Returns the bounds of the text's glyph outline placed at location, at 1.2 times the
        /// font's Size, as reported by GraphicsPath.GetBounds.
        /// </summary>
        public static RectangleF MeasureExactTextRectangle(Graphics g, string txt, Font f, PointF location)
        {
            RectangleF rect;
            using (var path = new System.Drawing.Drawing2D.GraphicsPath())
            {
                path.AddString(
                    txt,
                    f.FontFamily, (int)f.Style,
                    f.Size * 1.2f,
                    location,
                    new StringFormat());

                rect = path.GetBounds();

            }
            return rect;
        }
        /// <summary>
        /// Draws an arc of the given radius from StartPoint to EndPoint. Clockwise picks both the
        /// side of the chord the centre lies on and the drawing direction. Radius must be at least
        /// half the chord, or the square root below yields NaN. Example: (0,0) to (8,0), radius 5,
        /// clockwise gives half chord 4, offset 3 and centre (4,3), then a start of about 216.87
        /// and a sweep of about 106.26, an arc bulging upward.
        /// </summary>
        public static void DrawArc(Graphics g, Pen pn, PointF StartPoint, PointF EndPoint, float Radius, bool Clockwise)
        {
            PointF MidPoint = new PointF((StartPoint.X + EndPoint.X) / 2, (StartPoint.Y + EndPoint.Y) / 2);
            float Distance = PointDistance(StartPoint, MidPoint);
            float Slope = GetSlope(StartPoint, EndPoint);

            // Distance from the chord's midpoint to the centre, found by Pythagoras from the
            // radius and the half chord. OffsetPointsByAngle applies it perpendicular to the
            // chord.
            System.Drawing.PointF Offset = new System.Drawing.PointF(0, System.Convert.ToSingle(Math.Sqrt(Math.Pow(Radius, 2) - Math.Pow(Distance, 2))));
            if (Clockwise == false)
            {
                Offset.Y = Offset.Y * -1;
            }
            System.Drawing.PointF CenterPoint = OffsetPointsByAngle(MidPoint, Offset, Slope);

            System.Drawing.RectangleF Rect = new System.Drawing.RectangleF(CenterPoint.X - Radius, CenterPoint.Y - Radius, Radius * 2, Radius * 2);
            // GetSlope returns maths-style angles with Y up; 360 minus that gives GDI+ angles,
            // which run clockwise on screen.
            float StartAngle = 360 - GetSlope(CenterPoint, StartPoint);
            float EndAngle = 360 - GetSlope(CenterPoint, EndPoint);
            // Wraps so the difference below is the clockwise span from start to end, in 0..360.
            if (EndAngle < StartAngle)
            {
                EndAngle = EndAngle + 360;
            }
            EndAngle = Math.Abs(StartAngle - EndAngle);
            // Counter-clockwise arcs use the complementary negative sweep. Example: (0,0) to (8,0)
            // gives centre (4,-3), start about 143.13 and clockwise span 253.74, drawn as -106.26,
            // which mirrors the clockwise case.
            if (Clockwise == false)
            {
                EndAngle = EndAngle - 360;
            }

            g.DrawArc(pn, Rect, StartAngle, EndAngle);


        }
        /// <summary>
        /// Same computation as DrawArc, but appends the arc to path instead of drawing it. The band
        /// builders use it for the end caps.
        /// </summary>
        public static void AddArc(System.Drawing.Drawing2D.GraphicsPath p, PointF StartPoint, PointF EndPoint, float Radius, bool Clockwise)
        {
            PointF MidPoint = new PointF((StartPoint.X + EndPoint.X) / 2, (StartPoint.Y + EndPoint.Y) / 2);
            float Distance = PointDistance(StartPoint, MidPoint);
            float Slope = GetSlope(StartPoint, EndPoint);

            System.Drawing.PointF Offset = new System.Drawing.PointF(0, System.Convert.ToSingle(Math.Sqrt(Math.Pow(Radius, 2) - Math.Pow(Distance, 2))));
            if (Clockwise == false)
            {
                Offset.Y = Offset.Y * -1;
            }
            System.Drawing.PointF CenterPoint = OffsetPointsByAngle(MidPoint, Offset, Slope);

            System.Drawing.RectangleF Rect = new System.Drawing.RectangleF(CenterPoint.X - Radius, CenterPoint.Y - Radius, Radius * 2, Radius * 2);
            float StartAngle = 360 - GetSlope(CenterPoint, StartPoint);
            float EndAngle = 360 - GetSlope(CenterPoint, EndPoint);
            if (EndAngle < StartAngle)
            {
                EndAngle = EndAngle + 360;
            }
            EndAngle = Math.Abs(StartAngle - EndAngle);
            if (Clockwise == false)
            {
                EndAngle = EndAngle - 360;
            }

            p.AddArc(Rect, StartAngle, EndAngle);


        }


        private static float PointDistance(System.Drawing.PointF Point1, PointF Point2)
        {
            return System.Convert.ToSingle(Math.Sqrt(Math.Pow(Point2.X - Point1.X, 2) + Math.Pow(Point2.Y - Point1.Y, 2)));
        }
        /// <summary>
        /// Direction of EndPoint as seen from StartPoint, in degrees 0..360, counter-clockwise with
        /// Y treated as pointing up. A point above on screen gives 90 and one below gives 270;
        /// equal points give 90.
        /// </summary>
        private static float GetSlope(System.Drawing.PointF StartPoint, PointF EndPoint)
        {
            float Slope = 0;
            float Angle = 0;

            if (StartPoint.X == EndPoint.X)
            {
                Slope = 90;
                if (EndPoint.Y > StartPoint.Y)
                {
                    Angle = 270;
                }
                else
                {
                    Angle = 90;
                }
            }
            else if (StartPoint.Y == EndPoint.Y)
            {
                Slope = 0;
                if (StartPoint.X > EndPoint.X)
                {
                    Angle = 180;
                }
                else
                {
                    Angle = 0;
                }
            }
            else
            {
                // The acute angle from the absolute slope is mirrored into the correct quadrant,
                // and the up-right case keeps it as is. Example: (4,3) to (0,0) is up-left with
                // acute angle 36.87, giving 143.13.
                Slope = Math.Abs((EndPoint.Y - StartPoint.Y) / (EndPoint.X - StartPoint.X));
                Angle = RadiansToDegrees(Math.Atan(Slope));
                if (EndPoint.Y < StartPoint.Y & EndPoint.X > StartPoint.X)
                {

                }
                else if (EndPoint.Y < StartPoint.Y & EndPoint.X < StartPoint.X)
                {
                    Angle = 180 - Angle;
                }
                else if (EndPoint.Y > StartPoint.Y & EndPoint.X < StartPoint.X)
                {
                    Angle = 270 - (90 - Angle);
                }
                else if (EndPoint.Y > StartPoint.Y & EndPoint.X > StartPoint.X)
                {
                    Angle = 360 - Angle;
                }
            }
            return Angle;
        }
        private static float RadiansToDegrees(double Radians)
        {
            return System.Convert.ToSingle(Radians * (180 / System.Math.PI));
        }
        private static float DegreesToRadians(double Degrees)
        {
            return System.Convert.ToSingle(Degrees * (System.Math.PI / 180));
        }

        /// <summary>
        /// Moves CurrentPoint by OffSetAmount.X along the direction Angle, in GetSlope's
        /// convention, and by OffSetAmount.Y perpendicular to it. Zero components are skipped.
        /// </summary>
        private static System.Drawing.PointF OffsetPointsByAngle(System.Drawing.PointF CurrentPoint, PointF OffSetAmount, float Angle)
        {
            float A = 0;
            float B = 0;
            float Y = 0;
            float X = 0;
            float C = 0;
            System.Drawing.PointF P = new System.Drawing.PointF();
            P = CurrentPoint;
            if (OffSetAmount.X != 0)
            {
                // Adding 3600 keeps the left operand of % non-negative for angles up to 3960, so A
                // and B land in 0..359. B = 90 - A makes sin(B) the cosine of A, so X and Y
                // resolve the offset along screen direction A.
                A = (360 - Angle + 3600) % 360;
                B = (90 - A + 3600) % 360;
                C = OffSetAmount.X;
                X = System.Convert.ToSingle(C * Math.Sin(DegreesToRadians(B)));
                Y = System.Convert.ToSingle(C * Math.Sin(DegreesToRadians(A)));
                P = new System.Drawing.PointF(P.X + X, P.Y + Y);
            }
            if (OffSetAmount.Y != 0)
            {
                // The Y offset is applied 90 degrees further round, perpendicular to Angle. For a
                // left-to-right chord (Angle 0), A is 90 and the offset goes straight down on
                // screen.
                A = (360 - Angle + 90 + 3600) % 360;
                B = (90 - A + 3600) % 360;
                C = OffSetAmount.Y;
                X = System.Convert.ToSingle(C * Math.Sin(DegreesToRadians(B)));
                Y = System.Convert.ToSingle(C * Math.Sin(DegreesToRadians(A)));
                P = new System.Drawing.PointF(P.X + X, P.Y + Y);
            }
            return P;
        }

    }
}
