/*
 * Draws horizontal Fibonacci retracement levels between two control points. Draw classifies the
 * drag direction with GetCurrentCase and ends each case with phys1 as the right-hand point (the
 * first point when X is equal). In cases 2 and 3 it also negates and reverses the ratios and
 * reverses the pens. Each level's price is phys1.Y minus the height times its ratio, and it is
 * drawn as a line from the left point to the right point, optionally continued toward the chart's
 * end time. It then gets a tinted band back to the previous level and text labels placed by the
 * alignment settings. The drawn lines go to drawnPoints for hit testing.
 */
namespace RalreVel.TickerDrawing
{
    using System;
    using System.Collections.Generic;
    using System.Drawing;

    using RalreVel.TickerForm;

    public class TickerFibonacciLineBase : TickerFibonacciBase
    {
        /// <summary>
        /// Left X of the levels, horizontal distance between the points, and extra length past the
        /// right point. All three are recomputed on every Draw.
        /// </summary>
        private float start_x;
        private float width;
        private float afterWidth;

        public bool ExtendLines { get; set; }

        public TickerFibonacciLineBase()
        {
            ExtendLines = false;
        }

        public override void Draw(Graphics g)
        {
            base.Draw(g);
            PointF p1 = ToPointF(ControlPoints[0]); 
            PointF p2 = ToPointF(ControlPoints[1]);
            ObjectPoint phys1 = ControlPoints[0];
            ObjectPoint phys2 = ControlPoints[1];
            float heightInScreen = Math.Abs(p1.Y - p2.Y);
            double heightInPhys = Math.Abs(phys1.Y - phys2.Y);
            // Both points at the same screen height give no range to split, so nothing is drawn.
            if (heightInScreen <= 0)
                return;
            // Cases 2 and 3 fill these fresh arrays, so negating and reversing leaves the shared
            // Split and Pens untouched. Cases 1 and 4 use Split and Pens directly.
            float[] splits = new float[Split.Length];
            PenMapper[] pens = new PenMapper[Pens.Length];
            
            currentCase = GetCurrentCase(p1, p2);
            start_x = 0f;
            width = 0f;
            afterWidth = 0f;
            PointF swapPoint = PointF.Empty;
            ObjectPoint swapPhys = ObjectPoint.Empty;
            PointF endTimePoint = PointF.Empty;
            float x = 0f;
            switch (currentCase)
            {
                case 1:
                    {
                        start_x = p1.X;
                        width = p2.X - p1.X;
                        // afterWidth is the screen distance from the right point to the chart's
                        // end time, measured at the same price.
                        endTimePoint = ToPointF(new ObjectPoint(Manager.Canvas.Chart.EndTime.ToOADate(), ControlPoints[1].Y));
                        afterWidth = endTimePoint.X - p2.X;
                        splits = Split;
                        pens = Pens;

                        swapPoint = p1;
                        p1 = p2;
                        p2 = swapPoint;
                        swapPhys = phys1;
                        phys1 = phys2;
                        phys2 = swapPhys;
                        break;
                    }
                case 2:
                    {
                        start_x = p2.X;
                        width = p1.X - p2.X;
                        endTimePoint = ToPointF(new ObjectPoint(Manager.Canvas.Chart.EndTime.ToOADate(), ControlPoints[0].Y));
                        afterWidth = endTimePoint.X - p1.X;
                        for (int i = 0; i < Split.Length; i++)
                        {
                            // Negated ratios move the price the opposite way from phys1. Reversing
                            // makes the loop run from the largest ratio down to 0.
                            splits[i] = Split[i] * -1;
                            pens[i] = Pens[i];
                        }
                        Array.Reverse(splits);
                        Array.Reverse(pens);
                        break;
                    }
                case 3:
                    {
                        start_x = p1.X;
                        width = p2.X - p1.X;
                        endTimePoint = ToPointF(new ObjectPoint(Manager.Canvas.Chart.EndTime.ToOADate(), ControlPoints[1].Y));
                        afterWidth = endTimePoint.X - p2.X;
                        for (int i = 0; i < Split.Length; i++)
                        {
                            splits[i] = Split[i] * -1;
                            pens[i] = Pens[i];
                        }

                        swapPoint = p1;
                        p1 = p2;
                        p2 = swapPoint;
                        swapPhys = phys1;
                        phys1 = phys2;
                        phys2 = swapPhys;

                        Array.Reverse(splits);
                        Array.Reverse(pens);
                        break;
                    }
                case 4:
                    {
                        start_x = p2.X;
                        width = p1.X - p2.X;
                        endTimePoint = ToPointF(new ObjectPoint(Manager.Canvas.Chart.EndTime.ToOADate(), ControlPoints[0].Y));
                        afterWidth = endTimePoint.X - p1.X;
                        splits = Split;
                        pens = Pens;
                        break;
                    }
                default: splits = Split; break;
            }
            // Without extension, the extra length is clamped to the range from -width to width.
            // For example, with start_x=100, width=50 and the end time at X=400, afterWidth is 250
            // and becomes 50, so the lines run from 100 to 200. An end time at X=120 gives -30, so
            // the lines run from 100 to 120.
            if (!ExtendLines)
            {
                if (afterWidth < width * -1.0)
                    afterWidth = width * -1f;
                if (afterWidth > width)
                    afterWidth = width;
                x = afterWidth;
            }
            else
            {
                // With extension, x reaches the end time. If the end time is at or left of
                // start_x, the method returns before drawing anything more.
                endTimePoint = ToPointF(new ObjectPoint(Manager.Canvas.Chart.EndTime.ToOADate(), 0.0));
                x = endTimePoint.X - (start_x + width);
                if (start_x >= (start_x + width + x))
                {
                    start_x += 10f;
                    x = 100f;
                    return;
                }
            }
            // A zero-width pen hides the connecting line; a zero-width level pen below hides that
            // level entirely.
            if (LinePen.Width > 0)
                g.DrawLine(LinePen.GetPen(), p1, p2);

            // When both labels share an alignment they are drawn side by side, so the price is
            // wrapped in parentheses.
            String format = (PriceAlignement == LevelsAlignement) ? "({0})" : "{0}";

            drawnPoints.Clear();
            for (int i = 0; i < splits.Length; i++)
            {
                if (pens[i].Width > 0)
                {
                    // For example, in case 4 with phys1.Y=120 and the other point at 100, the 0.5
                    // level is 110. In case 2 with phys1.Y=100 and the other at 120, the ratio
                    // -0.5 also gives 110.
                    double p = phys1.Y - (heightInPhys * splits[i]);
                    float yInScreen = Area.AxisY.CalcY(p);
                    // The absolute value keeps negated ratios showing as positive percentages.
                    String t1 = String.Concat(Math.Abs(splits[i] * 100), "%");
                    String t2 = System.Math.Round(p, RoundDigits).ToString();
                    if (i > 0)
                    {
                        // Walks back from i-1 looking for a pen with non-zero width, stopping at
                        // index 0, to find where this level's band starts.
                        int q = -1;
                        for (q = i - 1; q > 0; q--)
                        {
                            if (Pens[q].Width != 0)
                                break;
                        }

                        float w = Area.AxisY.CalcY(phys1.Y - (heightInPhys * splits[q]));
                        // The band spans the full line length between the two levels' screen Y
                        // values and uses this level's colour at alpha Transparet.
                        g.FillRectangle(new SolidBrush(Color.FromArgb(Transparet, pens[i].Color.R, pens[i].Color.G, pens[i].Color.B)), new RectangleF(start_x, w, width + afterWidth, System.Math.Abs(yInScreen - w)));
                    }
                    drawnPoints.Add(new KeyValuePair<PointF, PointF>(new PointF(start_x, yInScreen), new PointF(start_x + width + afterWidth, yInScreen)));
                    g.DrawLine(pens[i].GetPen(), start_x, yInScreen, start_x + width + afterWidth, yInScreen);                    

                    SizeF sz1 = g.MeasureString(t1, ObjectFont.TextFont);
                    SizeF sz2 = g.MeasureString(String.Format(format, t2), ObjectFont.TextFont);
                    float h = sz1.Height;
                    float w1 = sz2.Width;

                    // x1 places the level text and x2 the price text. The default puts the price
                    // flush with the line's right end.
                    float x1 = start_x;
                    float x2 = start_x + width + x - w1;

                    if (LevelsAlignement == PriceAlignement)
                    {
                        // Single drawString
                        switch (PriceAlignement)
                        {
                            // The level text ends at the right point's X, and the price starts
                            // halfway along the whole line.
                            case StringAlignment.Center:
                                {
                                    x1 = start_x + (width - sz1.Width);
                                    x2 = start_x + (width + x) / 2;
                                    break;
                                }
                            // The price is flush with the line end, and the level text sits 6 px
                            // to its left.
                            case StringAlignment.Far:
                                {
                                    x2 = start_x + width + x - sz2.Width;
                                    x1 = x2 - (6) - sz1.Width;
                                    break;
                                }
                            // The level text starts at the left edge, and the price follows it
                            // after a 6 px gap.
                            case StringAlignment.Near:
                                {
                                    x1 = start_x;
                                    x2 = start_x + sz1.Width + 6;
                                    break;
                                }
                        }
                        if (Levels)
                            g.DrawString(t1, ObjectFont.TextFont, new SolidBrush(pens[i].Color), new PointF(x1, yInScreen - h));
                        if (Price)
                            g.DrawString(String.Format(format, t2), ObjectFont.TextFont, new SolidBrush(pens[i].Color), new PointF(x2, yInScreen - h));
                    }
                    else
                    {
                        // Separated drawString
                        switch (PriceAlignement)
                        {
                            case StringAlignment.Center:
                                {
                                    x2 = x2 = start_x + (width + x) / 2;
                                    break;
                                }
                            case StringAlignment.Far:
                                {
                                    x2 = start_x + width + x - sz2.Width;
                                    break;
                                }
                            case StringAlignment.Near:
                                {
                                    x2 = start_x;
                                    break;
                                }
                        }
                        switch (LevelsAlignement)
                        {
                            case StringAlignment.Center:
                                {
                                    x1 = start_x + (width - sz1.Width);
                                    break;
                                }
                            case StringAlignment.Far:
                                {
                                    x1 = start_x + width + x - sz1.Width;
                                    break;
                                }
                            case StringAlignment.Near:
                                {
                                    x1 = start_x;
                                    break;
                                }
                        }

                        // Separated labels take the font brush's alpha with the level's colour.
                        SolidBrush bb = new SolidBrush(Color.FromArgb(ObjectFont.TextBrush.Alpha, pens[i].Color.R, pens[i].Color.G, pens[i].Color.B));
                        if(Levels)
                            g.DrawString(t1, ObjectFont.TextFont, bb, new PointF(x1, yInScreen - h));
                        if (Price)
                            g.DrawString(t2, ObjectFont.TextFont, bb, new PointF(x2, yInScreen - h));

                    }
                }
            }
        }
    }
}
