/*
 * Projects Fibonacci levels from a third point using the price height between the first two. Draw
 * draws the connecting line between the first two points, then adds a horizontal level at the
 * third point's price plus that height times each ratio. The ratios are negated and reversed when
 * the first point is above the second on screen. Levels span horizontally between the second and
 * third points, and each gets a tinted band and labels placed by the same alignment scheme as the
 * retracement lines. The drawn lines are stored in drawnPoints for hit testing.
 */
namespace RalreVel.TickerDrawing
{
    using System;
    using System.Collections.Generic;
    using System.Drawing;

    using RalreVel.TickerForm;

    public class TickerFibonacciLineProjectionBase : TickerFibonacciBase
    {
        private float start_x;
        private float start_y;
        private float width;
        private float height;

        public override int ControlPointNum
        {
            get { return 3; }
        }

        public override int InitNum
        {
            get { return 3; }
        }

        public override void Draw(Graphics g)
        {
            base.Draw(g);
            PointF p1 = ToPointF(ControlPoints[0]);
            PointF p2 = ToPointF(ControlPoints[1]);
            PointF p3 = ToPointF(ControlPoints[2]);
            ObjectPoint phys3 = ControlPoints[2];
            // Only the first two points set the height. If they sit at the same screen Y, not even
            // the connecting line is drawn.
            height = Math.Abs(p1.Y - p2.Y);
            double heightInPhys = Math.Abs(ControlPoints[0].Y - ControlPoints[1].Y);
            if (height <= 0)
                return;
            if (LinePen.Width > 0)
                g.DrawLine(LinePen.GetPen(), p1, p2);

            // With the third point on the first, only the connecting line is drawn.
            if (p1.Equals(p3))
                return;
            float[] splits = new float[Split.Length];
            // The levels run from the left one of the second and third points across their
            // horizontal distance.
            start_x = p2.X < p3.X ? p2.X : p3.X;
            start_y = p3.Y;
            double p = phys3.Y;
            width = Math.Abs(p2.X - p3.X);
            
            // A first point above the second on screen flips the ratio sign. For example, with the
            // third point at 50 and a height of 10, ratio 1.618 gives 66.18, or 33.82 when
            // negated.
            if (p1.Y < p2.Y)
            {
                for (int i = 0; i < splits.Length; i++)
                {
                    splits[i] = Split[i] * -1f;
                }
                Array.Reverse(splits);
            }
            else
            {
                splits = Split;
            }
            
            drawnPoints.Clear();
            String format = (PriceAlignement == LevelsAlignement) ? "({0})" : "{0}";

            for (int i = 0; i < splits.Length; i++)
            {
                // Level i is styled with Pens[i], by its position in splits.
                if (Pens[i].Width > 0)
                {
                    // The price is rounded to 2 places both for its screen Y and for its label,
                    // regardless of RoundDigits.
                    float yInScreen = Area.AxisY.CalcY(Math.Round(p + (heightInPhys * splits[i]), 2));
                    String t1 = String.Concat(Math.Abs(splits[i] * 100), "%");
                    String t2 = Math.Round(p + (heightInPhys * splits[i]), 2).ToString();
                    if (i > 0)
                    {
                        int q = -1;
                        for (q = i - 1; q > 0; q--)
                        {
                            if (Pens[q].Width != 0)
                                break;
                        }

                        float w = Area.AxisY.CalcY(Math.Round(p + (heightInPhys * splits[q]), 2));
                        // The band's top is this level's Y, and its height is the distance to the
                        // previous visible level.
                        g.FillRectangle(new SolidBrush(Color.FromArgb(Transparet, Pens[i].Color.R, Pens[i].Color.G, Pens[i].Color.B)), new RectangleF(start_x, yInScreen, width, System.Math.Abs(yInScreen - w)));
                    }
                    drawnPoints.Add(new KeyValuePair<PointF, PointF>(new PointF(start_x, yInScreen), new PointF(start_x + width, yInScreen)));
                    g.DrawLine(Pens[i].GetPen(), start_x, yInScreen, start_x + width, yInScreen);

                    SizeF sz1 = g.MeasureString(t1, ObjectFont.TextFont);
                    SizeF sz2 = g.MeasureString(String.Format(format, t2), ObjectFont.TextFont);
                    float h = sz1.Height;
                    float w1 = sz2.Width;

                    float x1 = start_x;
                    float x2 = start_x + width - w1;

                    if (LevelsAlignement == PriceAlignement)
                    {
                        // Single drawString
                        switch (PriceAlignement)
                        {
                            // The level text ends at the midpoint of the span, and the price
                            // starts there.
                            case StringAlignment.Center:
                                {
                                    x1 = start_x + (width / 2.0f - sz1.Width);
                                    x2 = start_x + width / 2.0f;
                                    break;
                                }
                            case StringAlignment.Far:
                                {
                                    x2 = start_x + width - sz2.Width;
                                    x1 = x2 - (6) - sz1.Width;
                                    break;
                                }
                            case StringAlignment.Near:
                                {
                                    x1 = start_x;
                                    x2 = start_x + sz1.Width + 6;
                                    break;
                                }
                        }
                        if(Levels)
                            g.DrawString(t1, ObjectFont.TextFont, new SolidBrush(Pens[i].Color), new PointF(x1, yInScreen - h));
                        if(Price)
                            g.DrawString(String.Format(format, t2), ObjectFont.TextFont, new SolidBrush(Pens[i].Color), new PointF(x2, yInScreen - h));
                    }
                    else
                    {
                        // Separated drawString
                        switch (PriceAlignement)
                        {
                            case StringAlignment.Center:
                                {
                                    x2 = x2 = start_x + width / 2.0f;
                                    break;
                                }
                            case StringAlignment.Far:
                                {
                                    x2 = start_x + width - sz2.Width;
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
                                    x1 = start_x + (width / 2.0f - sz1.Width);
                                    break;
                                }
                            case StringAlignment.Far:
                                {
                                    x1 = start_x + width - sz1.Width;
                                    break;
                                }
                            case StringAlignment.Near:
                                {
                                    x1 = start_x;
                                    break;
                                }
                        }

                        SolidBrush bb = new SolidBrush(Color.FromArgb(ObjectFont.TextBrush.Alpha, Pens[i].Color.R, Pens[i].Color.G, Pens[i].Color.B));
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
