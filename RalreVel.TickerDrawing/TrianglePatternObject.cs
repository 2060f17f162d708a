/*
 * Draws a four-point chart pattern: three connected segments through the control points and,
 * unless the brush uses the picture style, a translucent triangle built from extended lines. Draw
 * connects the points, then tries the triangle constructions DrawTriangleCase1 to
 * DrawTriangleCase7 in a fixed order. Each construction extends lines through pairs of points with
 * GraphicsUtil.GetRayAcrossPoints, intersects them with GraphicsUtil.FindIntersection, and fills
 * only when both intersections are non-empty. InObject hit-tests the same three segments that Draw
 * strokes. RegObject registers the type under "TrianglePattern" in the "Patterns" group and names
 * InitPattern as its initializer.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using RalreVel.TickerForm;
using System.Drawing.Drawing2D;

namespace RalreVel.TickerDrawing
{
    /// <summary>
    /// Serializable means the Brush auto-property's backing field and the inherited state are
    /// written along with the object.
    /// </summary>
    [Serializable]
    public class TrianglePatternObject : BaseObject
    {
        /// <summary>
        /// Draw and InObject read ControlPoints indices 0 to 3, so the array must hold four
        /// entries.
        /// </summary>
        public override int ControlPointNum
        {
            get
            {
                return 4;
            }
        }

        public override int InitNum
        {
            get
            {
                return 4;
            }
        }

        /// <summary>
        /// Draw reads BrushStyle, Alpha and Color from this; a picture style skips the triangle
        /// fill completely.
        /// </summary>
        public BrushMapper Brush
        {
            get;
            set;
        }

        /// <summary>
        /// The array is sized from ControlPointNum so it always matches the four indices used
        /// elsewhere. The default alpha of 100 out of 255 makes the fill translucent.
        /// </summary>
        public TrianglePatternObject()
        {
            ControlPoints = new ObjectPoint[ControlPointNum];
            Brush = new BrushMapper(Color.Purple);
            Brush.Alpha = 100;
        }

        /// <summary>
        /// The path is open (1–2, 2–3, 3–4, with no closing side), so a click inside the shape but
        /// away from every segment does not hit.
        /// </summary>
        public override bool InObject(int X, int Y)
        {
            GraphicsPath path = new GraphicsPath();
            PointF First = ToPointF(ControlPoints[0]);
            PointF Second = ToPointF(ControlPoints[1]);
            PointF Third = ToPointF(ControlPoints[2]);
            PointF Fourth = ToPointF(ControlPoints[3]);
            path.AddLine(First, Second);
            path.AddLine(Second, Third);
            path.AddLine(Third, Fourth);

            // The 7-wide pen makes a point within about 3.5 pixels of a segment count as on the
            // outline.
            bool result = path.IsOutlineVisible(new Point(X, Y), new Pen(Color.Red, 7));

            path.Dispose();
            // The highlight check lets a click on a highlighted area select the object even when
            // it misses the lines.
            return result || IsClickOnHighlight(X, Y);
        }

        /// <summary>
        /// This resets the pattern to one initial point and a fresh, empty four-slot control point
        /// array; RegObject names this method as the initializer.
        /// </summary>
        public void InitPattern()
        {
            InitPoints = new PointF[] { new PointF(1, 1) };
            ControlPoints = new ObjectPoint[ControlPointNum];
        }

        /// <summary>
        /// The object may extend across the whole chart area, since the triangle's extended lines
        /// reach toward the chart's edges.
        /// </summary>
        public override RectangleF GetMaxRect()
        {
            return Manager.Canvas.Chart.Rect;
        }

        private bool DrawTriangleCase1(Graphics g, Pen p, Color transColor, PointF First, PointF Second, PointF Third, PointF Fourth)
        {

            PointF NewFirst = PointF.Empty;
            PointF NewSecond = PointF.Empty;
            PointF NewThird = PointF.Empty;
            PointF NewFifth = PointF.Empty;
            PointF NewSixth = PointF.Empty;

            NewSecond = GraphicsUtil.GetRayAcrossPoints(Fourth, Second, int.MaxValue);
            NewFirst = GraphicsUtil.GetRayAcrossPoints(Third, First, int.MaxValue);
            NewThird = GraphicsUtil.GetRayAcrossPoints(First, Third, int.MaxValue);
            // The vertical runs from y = 0 to the chart height, so the third vertex can only be
            // found inside the chart's vertical span.
            NewFifth = new PointF(Fourth.X, 0);
            NewSixth = new PointF(Fourth.X, Manager.Canvas.Chart.Rect.Height);

            // Equal end points for the two rays mean there is no usable pair of extensions to
            // intersect.
            if (!NewFirst.Equals(NewSecond))
            {
                PointF SecondTriPoint = GraphicsUtil.FindIntersection(Fourth, NewSecond, Third, NewFirst);
                PointF ThirdTriPoint = GraphicsUtil.FindIntersection(NewFifth, NewSixth, Third, NewThird);

                // PointF.Empty is the no-intersection result, so the triangle is drawn only when
                // both vertices exist.
                if (!SecondTriPoint.Equals(PointF.Empty) && !ThirdTriPoint.Equals(PointF.Empty))
                {
                    // The anchor is repeated at the end of the array, so both the fill and the
                    // outline close back on it.
                    g.FillPolygon(new SolidBrush(transColor), new[] { Fourth, SecondTriPoint, ThirdTriPoint, Fourth });
                    g.DrawPolygon(p, new[] { Fourth, SecondTriPoint, ThirdTriPoint, Fourth });
                    return true;
                }
            }
            return false;
        }

        private bool DrawTriangleCase2(Graphics g, Pen p, Color transColor, PointF First, PointF Second, PointF Third, PointF Fourth)
        {

            PointF NewFirst = PointF.Empty;
            PointF NewSecond = PointF.Empty;
            PointF NewThird = PointF.Empty;
            PointF NewFifth = PointF.Empty;
            PointF NewSixth = PointF.Empty;

            NewSecond = GraphicsUtil.GetRayAcrossPoints(Second, Fourth, int.MaxValue);
            NewFirst = GraphicsUtil.GetRayAcrossPoints(Fourth, Second, int.MaxValue);
            NewThird = GraphicsUtil.GetRayAcrossPoints(First, Third, int.MaxValue);
            NewFifth = new PointF(First.X, 0);
            NewSixth = new PointF(First.X, Manager.Canvas.Chart.Rect.Height);

            // Unlike Case1, the guard here only rejects an empty ray result for 2→4.
            if (!PointF.Empty.Equals(NewSecond))
            {
                PointF SecondTriPoint = GraphicsUtil.FindIntersection(Second, NewSecond, First, NewThird);
                PointF ThirdTriPoint = GraphicsUtil.FindIntersection(NewFifth, NewSixth, Fourth, NewFirst);

                if (!SecondTriPoint.Equals(PointF.Empty) && !ThirdTriPoint.Equals(PointF.Empty))
                {
                    g.FillPolygon(new SolidBrush(transColor), new[] { First, SecondTriPoint, ThirdTriPoint, First });
                    g.DrawPolygon(p, new[] { First, SecondTriPoint, ThirdTriPoint, First });
                    return true;
                }
            }
            return false;

        }

        /// <summary>
        /// This uses the same rays and anchor as Case2 but with the roles swapped. The second
        /// vertex comes from 4→2 (past Second) against 1→3, and the third comes from the vertical
        /// at First.X against 2→4 (past Fourth). Draw picks it when Fourth lies between First and
        /// Second horizontally.
        /// </summary>
        private bool DrawTriangleCase3(Graphics g, Pen p, Color transColor, PointF First, PointF Second, PointF Third, PointF Fourth)
        {

            PointF NewFirst = PointF.Empty;
            PointF NewSecond = PointF.Empty;
            PointF NewThird = PointF.Empty;
            PointF NewFifth = PointF.Empty;
            PointF NewSixth = PointF.Empty;

            NewSecond = GraphicsUtil.GetRayAcrossPoints(Second, Fourth, int.MaxValue);
            NewFirst = GraphicsUtil.GetRayAcrossPoints(Fourth, Second, int.MaxValue);
            NewThird = GraphicsUtil.GetRayAcrossPoints(First, Third, int.MaxValue);
            NewFifth = new PointF(First.X, 0);
            NewSixth = new PointF(First.X, Manager.Canvas.Chart.Rect.Height);

            if (!PointF.Empty.Equals(NewFirst))
            {
                PointF SecondTriPoint = GraphicsUtil.FindIntersection(Fourth, NewFirst, First, NewThird);
                PointF ThirdTriPoint = GraphicsUtil.FindIntersection(NewFifth, NewSixth, Second, NewSecond);

                if (!SecondTriPoint.Equals(PointF.Empty) && !ThirdTriPoint.Equals(PointF.Empty))
                {
                    g.FillPolygon(new SolidBrush(transColor), new[] { First, SecondTriPoint, ThirdTriPoint, First });
                    g.DrawPolygon(p, new[] { First, SecondTriPoint, ThirdTriPoint, First });
                    return true;
                }
            }
            return false;

        }

        /// <summary>
        /// This triangle is anchored at Fourth. The second vertex is 4→2 (past Second) against 1→3
        /// (past Third). The third is the vertical at Fourth.X against 3→1 (past First). Draw picks
        /// it when Fourth is left of both First and Second.
        /// </summary>
        private bool DrawTriangleCase4(Graphics g, Pen p, Color transColor, PointF First, PointF Second, PointF Third, PointF Fourth)
        {

            PointF NewFirst = PointF.Empty;
            PointF NewSecond = PointF.Empty;
            PointF NewThird = PointF.Empty;
            PointF NewFourth = PointF.Empty;
            PointF NewFifth = PointF.Empty;

            NewFirst = GraphicsUtil.GetRayAcrossPoints(Third, First, int.MaxValue);
            NewSecond = GraphicsUtil.GetRayAcrossPoints(Fourth, Second, int.MaxValue);
            NewThird = GraphicsUtil.GetRayAcrossPoints(First, Third, int.MaxValue);
            NewFourth = new PointF(Fourth.X, 0);
            NewFifth = new PointF(Fourth.X, Manager.Canvas.Chart.Rect.Height);


            if (!NewFirst.Equals(NewSecond))
            {
                PointF SecondTriPoint = GraphicsUtil.FindIntersection(Fourth, NewSecond, First, NewThird);
                PointF ThirdTriPoint = GraphicsUtil.FindIntersection(NewFourth, NewFifth, Third, NewFirst);

                if (!SecondTriPoint.Equals(PointF.Empty) && !ThirdTriPoint.Equals(PointF.Empty))
                {
                    g.FillPolygon(new SolidBrush(transColor), new[] { Fourth, SecondTriPoint, ThirdTriPoint, Fourth });
                    g.DrawPolygon(p, new[] { Fourth, SecondTriPoint, ThirdTriPoint, Fourth });
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// This triangle is anchored at Third, with its vertical at Third.X. The second vertex is
        /// 4→2 against 3→1. The third is the vertical against 2→4, extended past Fourth. Draw picks
        /// it when Fourth.X is not less than Second.X.
        /// </summary>
        private bool DrawTriangleCase5(Graphics g, Pen p, Color transColor, PointF First, PointF Second, PointF Third, PointF Fourth)
        {

            PointF NewFirst = PointF.Empty;
            PointF NewSecond = PointF.Empty;
            PointF NewThird = PointF.Empty;
            PointF NewFourth = PointF.Empty;
            PointF NewFifth = PointF.Empty;

            NewFirst = GraphicsUtil.GetRayAcrossPoints(Third, First, int.MaxValue);
            NewSecond = GraphicsUtil.GetRayAcrossPoints(Fourth, Second, int.MaxValue);
            NewThird = GraphicsUtil.GetRayAcrossPoints(Second, Fourth, int.MaxValue);
            NewFourth = new PointF(Third.X, 0);
            NewFifth = new PointF(Third.X, Manager.Canvas.Chart.Rect.Height);

            if (!NewFirst.Equals(NewSecond))
            {
                PointF SecondTriPoint = GraphicsUtil.FindIntersection(Fourth, NewSecond, Third, NewFirst);
                PointF ThirdTriPoint = GraphicsUtil.FindIntersection(NewFourth, NewFifth, Second, NewThird);

                if (!SecondTriPoint.Equals(PointF.Empty) && !ThirdTriPoint.Equals(PointF.Empty))
                {
                    g.FillPolygon(new SolidBrush(transColor), new[] { Third, SecondTriPoint, ThirdTriPoint, Third });
                    g.DrawPolygon(p, new[] { Third, SecondTriPoint, ThirdTriPoint, Third });
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// This uses the same rays, anchor and vertical as Case5 with the pairings swapped. The
        /// second vertex is 2→4 against 3→1, and the third is the vertical at Third.X against 4→2.
        /// Draw only tries it when no earlier case has succeeded.
        /// </summary>
        private bool DrawTriangleCase6(Graphics g, Pen p, Color transColor, PointF First, PointF Second, PointF Third, PointF Fourth)
        {

            PointF NewFirst = PointF.Empty;
            PointF NewSecond = PointF.Empty;
            PointF NewThird = PointF.Empty;
            PointF NewFourth = PointF.Empty;
            PointF NewFifth = PointF.Empty;

            NewFirst = GraphicsUtil.GetRayAcrossPoints(Third, First, int.MaxValue);
            NewSecond = GraphicsUtil.GetRayAcrossPoints(Fourth, Second, int.MaxValue);
            NewThird = GraphicsUtil.GetRayAcrossPoints(Second, Fourth, int.MaxValue);
            NewFourth = new PointF(Third.X, 0);
            NewFifth = new PointF(Third.X, Manager.Canvas.Chart.Rect.Height);

            if (!NewFirst.Equals(NewSecond))
            {
                PointF SecondTriPoint = GraphicsUtil.FindIntersection(Second, NewThird, Third, NewFirst);
                PointF ThirdTriPoint = GraphicsUtil.FindIntersection(NewFourth, NewFifth, Fourth, NewSecond);

                if (!SecondTriPoint.Equals(PointF.Empty) && !ThirdTriPoint.Equals(PointF.Empty))
                {
                    g.FillPolygon(new SolidBrush(transColor), new[] { Third, SecondTriPoint, ThirdTriPoint, Third });
                    g.DrawPolygon(p, new[] { Third, SecondTriPoint, ThirdTriPoint, Third });
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// This is anchored at Third, but its vertical is placed at the leftmost of the four
        /// points. It tries two pairings of the extended lines in turn and draws the first one
        /// whose two intersections both exist.
        /// </summary>
        private bool DrawTriangleCase7(Graphics g, Pen p, Color transColor, PointF First, PointF Second, PointF Third, PointF Fourth)
        {

            PointF NewFirst = PointF.Empty;
            PointF NewSecond = PointF.Empty;
            PointF NewThird = PointF.Empty;
            PointF NewFourth = PointF.Empty;
            PointF NewFifth = PointF.Empty;
            PointF NewSixth = PointF.Empty;

            PointF[] list = { First, Second, Third, Fourth };

            // On equal X the earlier point wins, because the test is strict. Example: with X
            // values 5, 2, 8 and 2, MinPoint becomes Second, not Fourth.
            PointF MinPoint = list[0];

            foreach (PointF p1 in list)
            {
                if (MinPoint.X > p1.X)
                {
                    MinPoint = p1;
                }
            }

            NewThird = GraphicsUtil.GetRayAcrossPoints(First, Third, int.MaxValue);
            NewFirst = GraphicsUtil.GetRayAcrossPoints(Third, First, int.MaxValue);
            NewSecond = GraphicsUtil.GetRayAcrossPoints(Fourth, Second, int.MaxValue);
            NewFourth = GraphicsUtil.GetRayAcrossPoints(Second, Fourth, int.MaxValue);
            NewFifth = new PointF(MinPoint.X, 0);
            NewSixth = new PointF(MinPoint.X, Manager.Canvas.Chart.Rect.Height);

            if (!NewFirst.Equals(NewSecond))
            {
                PointF SecondTriPoint = GraphicsUtil.FindIntersection(Fourth, NewSecond, Third, NewFirst);
                PointF ThirdTriPoint = GraphicsUtil.FindIntersection(NewFifth, NewSixth, First, NewThird);

                if (!SecondTriPoint.Equals(PointF.Empty) && !ThirdTriPoint.Equals(PointF.Empty))
                {
                    g.FillPolygon(new SolidBrush(transColor), new[] { Third, SecondTriPoint, ThirdTriPoint, Third });
                    g.DrawPolygon(p, new[] { Third, SecondTriPoint, ThirdTriPoint, Third });
                    return true;
                }

                else
                {
                    // This fallback uses the ray 2→4 (past Fourth) against 1→3, and the vertical
                    // against 4→2.
                    SecondTriPoint = GraphicsUtil.FindIntersection(Second, NewFourth, First, NewThird);
                    ThirdTriPoint = GraphicsUtil.FindIntersection(NewFifth, NewSixth, Fourth, NewSecond);
                    if (!SecondTriPoint.Equals(PointF.Empty) && !ThirdTriPoint.Equals(PointF.Empty))
                    {
                        g.FillPolygon(new SolidBrush(transColor), new[] { Third, SecondTriPoint, ThirdTriPoint, Third });
                        g.DrawPolygon(p, new[] { Third, SecondTriPoint, ThirdTriPoint, Third });
                        return true;
                    }
                }
            }
            return false;

        }

        /// <summary>
        /// Draw strokes the lines with the full line pen first. Only after that does it fill and
        /// outline a triangle, using a copy of the pen that is 1.5 thinner.
        /// </summary>
        public override void Draw(Graphics g)
        {
            base.Draw(g);
            PointF First = ToPointF(ControlPoints[0]);
            PointF Second = ToPointF(ControlPoints[1]);
            PointF Third = ToPointF(ControlPoints[2]);
            PointF Fourth = ToPointF(ControlPoints[3]);
            Pen p = LinePen.GetPen();
            // The pen is cloned so the width change does not alter the pen that LinePen returned.
            // For example, a width of 3 gives a triangle outline width of 1.5.
            Pen drawPen = (Pen)p.Clone();
            drawPen.Width = p.Width - 1.5f;

            if (!First.Equals(Second))
            {
                g.DrawLine(p, First, Second);
            }

            if (!Second.Equals(Third))
            {
                g.DrawLine(p, Second, Third);
            }

            if (!First.Equals(Fourth))
            {
                g.DrawLine(p, Third, Fourth);
            }

            // A picture-styled brush keeps the three lines but draws no triangle.
            if (Brush.BrushStyle == BrushMapperStyle.Picture)
            {
                return;
            }
            // The brush's own alpha replaces the color's alpha. For example, purple (128, 0, 128)
            // with Alpha 100 gives ARGB (100, 128, 0, 128).
            Color transColor = Color.FromArgb(Brush.Alpha, Brush.Color.R, Brush.Color.G, Brush.Color.B);

            bool result = false;

            if (!First.Equals(Fourth))
            {
                // Case2 runs only if Case1 fails, because && short-circuits. If either one
                // succeeds, result is set to true and the position-based cases are skipped.
                if (!DrawTriangleCase1(g, drawPen, transColor, First, Second, Third, Fourth) && !DrawTriangleCase2(g, drawPen, transColor, First, Second, Third, Fourth))
                {
                    if (Fourth.X < Second.X) //4th point on 2nd point's left
                    {
                        if (Fourth.X > First.X) //4th point lies between 1st and 2nd
                        {
                            result = DrawTriangleCase3(g, drawPen, transColor, First, Second, Third, Fourth);
                        }
                        else //4th point on 1st point's left
                        {
                            result = DrawTriangleCase4(g, drawPen, transColor, First, Second, Third, Fourth);
                        }
                    }

                    else //4th point on 2nd point's right
                    {
                        result = DrawTriangleCase5(g, drawPen, transColor, First, Second, Third, Fourth);
                    }
                }
                else
                {
                    result = true;
                }

                // Case6 is attempted only when nothing has been drawn yet. If Case6 succeeds,
                // Case7 is also attempted, so two triangles can overlap.
                if (!result && DrawTriangleCase6(g, drawPen, transColor, First, Second, Third, Fourth))
                {
                    DrawTriangleCase7(g, drawPen, transColor, First, Second, Third, Fourth);
                }
            }
        }

        /// <summary>
        /// The registration entry names InitPattern by string, so renaming that method requires
        /// changing this argument as well.
        /// </summary>
        public override ObjectInit[] RegObject()
        {
            return new[] { new ObjectInit("TrianglePattern", typeof(TrianglePatternObject), "InitPattern", "Patterns", "CircleM") };
        }
    }
}
