/*
 * Draws an Elliott-style polyline through the control points and labels its vertices with the
 * strings from LabelsText, one entry per point. Drawing, hit testing and the bounding rectangle
 * all convert ControlPoints to screen points with ToPoints. Labels go through DrawLable, which
 * places each one above or below its vertex, depending on a neighbouring point.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Drawing.Drawing2D;
using System.Xml.Serialization;

namespace RalreVel.TickerDrawing
{
    public class ElliottWaveBase : LabeledHarmonicsBase
    {
        public virtual string[] LabelsText
        {
            get
            {
                return new string[] { "" };
            }
        }

        private BrushMapper Brush { get; set; }

        /// <summary>
        /// Labels default to centred white Arial 10 text.
        /// </summary>
        public ElliottWaveBase()
        {
            ObjectFont = new FontMapper("Arial", 10);
            ObjectFont.TextBrush.Color = Color.White;
            ObjectFont.Alignment = StringAlignment.Center;
            ObjectFont.LineAlignment = StringAlignment.Center;
            Brush = new BrushMapper(Color.Red);
        }

        #region Initialization Methods

        /// <summary>
        /// The object takes as many placement points as it has control points.
        /// </summary>
        public override int InitNum
        {
            get
            {
                return ControlPointNum;
            }
        }

        /// <summary>
        /// InitPattern allocates a new control-point array and sets InitPoints, and the next line
        /// sets InitPoints to the same single point again.
        /// </summary>
        public virtual void InitElliott()
        {
            this.InitPattern();
            this.InitPoints = new PointF[] { new PointF(1, 1) };
        }

        #endregion Initialization Methods
        #region Overrides

        /// <summary>
        /// A click is a hit when it falls within 7 pixels of a segment joining consecutive points;
        /// otherwise the highlight test decides.
        /// </summary>
        public override bool InObject(int X, int Y)
        {
            PointF[] points = ToPoints(this.ControlPoints);

            for (int i = 0; i < points.Length; i++)
            {

                if (i + 1 < points.Length && this.InLineSegment(X, Y, points[i], points[i + 1], 7))
                    return true;
            }

            return this.IsClickOnHighlight(X, Y);
        }

        /// <summary>
        /// Returns the bounding box of the screen points padded by 50 on every side; for example,
        /// points (10,20) and (110,70) give origin (-40,-30) and size 200 by 150.
        /// </summary>
        public override RectangleF GetMaxRect()
        {
            float minx = float.MaxValue, maxx = float.MinValue, miny = float.MaxValue, maxy = float.MinValue;
            PointF[] pfs = ToPoints(this.ControlPoints);
            foreach (PointF p in pfs)
            {
                minx = Math.Min(minx, p.X);
                maxx = Math.Max(maxx, p.X);
                miny = Math.Min(miny, p.Y);
                maxy = Math.Max(maxy, p.Y);
            }
            return new RectangleF(minx - 50, miny - 50, maxx - minx + 100, maxy - miny + 100);
        }

        public override void Draw(Graphics g)
        {
            base.Draw(g);
            PointF[] points = ToPoints(this.ControlPoints);
            for (int i = 0; i < points.Length; i++)
            {
                // A point equal to the first one draws nothing, and a vertex whose next control
                // point equals the first stays unlabelled. The first vertex takes the second point
                // as its label reference, so it needs at least two points.
                if (i > 0 && !points[i].Equals(points[0]))
                {
                    g.DrawLine(LinePen.GetPen(), points[i - 1], points[i]);

                    if (i + 1 >= ControlPoints.Length || !ControlPoints[i + 1].Equals(ControlPoints[0]))
                    {                        
                        if (LabelsText[i] != string.Empty)
                             this.DrawLable(g, LabelsText[i], points[i], points[i - 1], this.LinePen.Color);                       
                    }
                }
                else if (i == 0)
                {
                    if(LabelsText[0]!= string.Empty)
                        this.DrawLable(g, LabelsText[0], points[i], points[i + 1], this.LinePen.Color);
                }
            }
        }
        public override ObjectInit[] RegObject()
        {
            return new ObjectInit[] { new ObjectInit("Elliott Wave", typeof(ElliottWaveBase), "InitElliott", "Circle", "FibLine") };
        }
        #endregion Overrides

    }
}
