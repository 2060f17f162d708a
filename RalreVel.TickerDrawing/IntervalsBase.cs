/*
 * Draws horizontal interval levels between two control points. Each split fraction interpolates a
 * price between the second and first point's prices, and the level runs from the first point's
 * column to the second's, with translucent bands between neighbouring levels. CalcPoint turns the
 * prices into screen segments in pfStart and pfEnd, and Draw calls it first, so levels follow the
 * axes on every redraw. Subclasses set Split and Pens in InitInterval, with a pen for each split
 * entry.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Xml.Serialization;
using System.ComponentModel;

namespace RalreVel.TickerDrawing
{
    public class IntervalsBase : LineGroupObject
    {        
        private bool showAuxLine;

        private FormulaData fd;

        /// <summary>
        /// Sets the alpha of the bands between levels.
        /// </summary>
        public int Transparet { get; set; }

        private bool openStart;
        /// <summary>
        /// These XML attributes widen GetMaxRect to the canvas's left or right edge and go to
        /// OpenStartEnd after each recalculation.
        /// </summary>
        [XmlAttribute]
        [DefaultValue(false)]
        public bool OpenStart
        {
            get { return openStart; }
            set { openStart = value;
            }
        }
        private bool openEnd;
        [XmlAttribute]
        [DefaultValue(false)]
        public bool OpenEnd
        {
            get
            {
                return openEnd;
            }
            set
            {
                openEnd = value;               
            }
        }
        private float[] split;
        private PenMapper[] pens;
        private SegmentCollection scLines = new SegmentCollection();

        public IntervalsBase()
        {
            this.Transparet = 30;
        }

        #region Properties 
        public float[] Split
        {
            get { return split; }
            set { split = value; }
        }

        public PenMapper[] Pens
        {
            get { return pens; }
            set { pens = value; }
        }
        #endregion Propertise


        #region Interval Methods

        public virtual void InitInterval()
        {
        }

        /// <summary>
        /// Fraction 0 gives the second point's price and 1 gives the first's, so prices 120 and 100
        /// with 0.25 give 105.
        /// </summary>
        private double GetPrice(int LineIndex)
        {
            return (ControlPoints[0].Y - ControlPoints[1].Y) * split[LineIndex] + ControlPoints[1].Y;
        }

        #endregion Interval Methods


        #region Override Methods

        public override void CalcPoint()
        {
            // With no formula data, the segments from the previous calculation stay as they are.
            if (Area.FormulaDataArray.Count == 0) return;
            fd = Area.FormulaDataArray[0];
            this.SetSnapPrice(SnapType.Price);
            PointF start = this.ToPointF(this.ControlPoints[0]);
            PointF end = this.ToPointF(this.ControlPoints[1]);
            pfStart = new PointF[split.Length];
            pfEnd = new PointF[split.Length];
            // Every level is converted at the first point's X, and only the resulting Y is used.
            ObjectPoint op = new ObjectPoint(ControlPoints[0].X, 0);

            for (int i = 0; i < split.Length; i++)
            {
                op.Y = GetPrice(i);
                PointF pt = ToPointF(op);
                pfStart[i] = new PointF(start.X, pt.Y);
                pfEnd[i] = new PointF(end.X, pt.Y);
            }

            OpenStartEnd(OpenStart, OpenEnd);
        }

        public override RectangleF GetMaxRect()
        {
            PointF start = this.ToPointF(this.ControlPoints[0]);
            PointF end = this.ToPointF(this.ControlPoints[1]);
            // The height always spans the whole canvas, matching the guides Draw can add.
            Rectangle r = this.Area.Canvas.Rect;
            start.Y = r.Y;
            end.Y = r.Bottom;
            if (openStart)
                start.X = r.Left;
            if (openEnd)
                end.X = r.Right;

            return base.GetMaxRect(new PointF[] { start, end });
        }

        public override void Draw(Graphics g)
        {
            this.CalcPoint();
            g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality;
            Pen p = this.LinePen.GetPen();
            PointF start = this.ToPointF(this.ControlPoints[0]);
            PointF end = this.ToPointF(this.ControlPoints[1]);
            Rectangle rect = this.Area.Canvas.Rect;

            // Vertical guides through both control points appear while moving, while selected, or
            // when showAuxLine is set.
            if (this.InMove ||
                this.showAuxLine ||
                this.Manager.SelectedObject == this)
            {
                if (start != PointF.Empty && end != PointF.Empty)
                {
                    g.DrawLine(p, start.X, rect.Y, start.X, rect.Bottom);
                    g.DrawLine(p, end.X, rect.Y, end.X, rect.Bottom);
                }
            }

            for (int i = 0; i < pfStart.Length; i++)
            {
                Pen pen = pens[i].GetPen();
                g.DrawLine(pen, pfStart[i], pfEnd[i]);
                //fill color

                if (i > 0)
                {
                    // The band between levels i-1 and i starts at the upper level's leftmost end,
                    // is as wide as level i and as tall as the gap between them, and takes level
                    // i's colour.
                    PointF ptUpper;
                    if (pfStart[i - 1].Y > pfStart[i].Y)
                        ptUpper = pfStart[i].X > pfEnd[i].X ? pfEnd[i] : pfStart[i];
                    else
                    {
                        ptUpper = pfStart[i - 1].X > pfEnd[i - 1].X ? pfEnd[i - 1] : pfStart[i - 1];
                    }
                    g.FillRectangle(new SolidBrush(Color.FromArgb(Transparet, pen.Color.R, pen.Color.G, pen.Color.B)),
                            new RectangleF(ptUpper,
                                new SizeF(Math.Abs(pfEnd[i].X - pfStart[i].X), Math.Abs(pfStart[i].Y - pfStart[i - 1].Y))));

                }
            }
        }

        public override ObjectInit[] RegObject()
        {
            return new ObjectInit[] { new ObjectInit("Interval Base", typeof(IntervalsBase), "InitInterval", "Channel", "ChannelCross") };
        }
        #endregion Override Methods
    }
}
