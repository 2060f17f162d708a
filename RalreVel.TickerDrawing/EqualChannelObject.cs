/*
 * Draws a channel of parallel lines from three control points, and hit-tests clicks against those
 * lines. Points A and B set the base line, and the distance from C to that line sets the channel
 * width. Draw recomputes the lines on every call and caches them in `lines`, so InObject only sees
 * the geometry from the most recent Draw. InitChannel must run before Draw or GetMovingPointIndex,
 * because it creates the pens, split fractions and point snapshot those methods index into.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;

namespace RalreVel.TickerDrawing {
    public class EqualChannelObject:LineGroupObject {

        /// <summary>
        /// Alpha (0–255) used for the fills between adjacent channel lines; InitChannel sets it to
        /// 50.
        /// </summary>
        public int Transparet {
            get;
            set;
        }

        /// <summary>
        /// Fractions of the A–B to C distance, one per drawn line; Draw indexes Pens with the same
        /// level, so both arrays must be the same length.
        /// </summary>
        private float[] split = null;
        public float[] Split {
            get { return split; }
            set { split = value; }
        }
        
        private PenMapper[] pens = null;
        public PenMapper[] Pens {
            get { return pens; }
            set { pens = value; }
        }

        public override int InitNum {
            get { return 3; }
        }

        public override int ControlPointNum {
            get { return 3; }
        }

        public EqualChannelObject() {
        }
        
        /// <summary>
        /// Extended lines from the last Draw, rebuilt on each call and read by InObject for hit
        /// testing.
        /// </summary>
        private List<GraphicsUtil.Line> lines = new List<GraphicsUtil.Line>();
        public double oldDistance = -1;

        /// <summary>
        /// Draw sets this from -1 to 1 the first time it runs, so lfSide keeps the side C was on at
        /// that first draw.
        /// </summary>
        public int locationState = -1;
        public bool lfSide = false;
        private GraphicsUtil.Line parallelLine;

        public void InitChannel() {

            LinePen = new PenMapper(Color.Black, 1);

            ControlPoints = new ObjectPoint[ControlPointNum];
            OldControlPoints = new ObjectPoint[3] { new ObjectPoint(0, 0), new ObjectPoint(0, 0), new ObjectPoint(0, 0) };

            Transparet = 50;
            split = new float[5] { 0, 0.25f, 0.5f, 0.75f, 1 };

            Pens = new PenMapper[5];
            Pens[0] = new PenMapper(Color.FromArgb(0xf5, 0x28, 0x28), 2);
            Pens[1] = new PenMapper(Color.FromArgb(0x95, 0xCC, 0x28), 1);
            Pens[2] = new PenMapper(Color.FromArgb(0x28, 0xCC, 0x28), 1);
            Pens[3] = new PenMapper(Color.FromArgb(0x28, 0xCC, 0x95), 1);
            Pens[4] = new PenMapper(Color.FromArgb(0x28, 0x95, 0xCC), 1);
        }

        /// <summary>
        /// Before the first Draw, `lines` is empty and this returns false; otherwise a hit is
        /// within 7 pixels of any cached channel line.
        /// </summary>
        public override bool InObject(int X, int Y) {
            foreach (var line in lines) {
                if (InLineSegment(X, Y, line.Point1, line.Point2, 7)) {
                    return true;
                }
            }

            return false;
        }

        public override RectangleF GetMaxRect() {
            return Area.Rect;
        }

        private ObjectPoint[] OldControlPoints;

        /// <summary>
        /// Compares each control point with the snapshot from SavePointsState and returns the index
        /// of the single point that changed. It returns -1 when nothing changed or when two or more
        /// points changed.
        /// </summary>
        public int GetMovingPointIndex() {
            int res = -1;
            for (int i = 0; i < OldControlPoints.Length; i++) {
                if (!ControlPoints[i].Equals(OldControlPoints[i])) {
                    if (res != -1) {
                        res = -1;
                        break;
                    } else {
                        res = i;
                    }
                }
            }
            return res;
        }

        /// <summary>
        /// Deep-copies the current points so that a later GetMovingPointIndex call can tell which
        /// one moved.
        /// </summary>
        public void SavePointsState() {
            for (int i = 0; i < ControlPoints.Length; i++) {
                OldControlPoints[i] = new ObjectPoint(ControlPoints[i].X, ControlPoints[i].Y);
            }
        }

        /// <summary>
        /// Converts a pixel position to chart coordinates: X becomes the DATE value at the hit
        /// cursor index and Y becomes the axis value.
        /// </summary>
        public ObjectPoint ToObjectPoint(PointF pf) {
            FormulaHitInfo info = Manager.Canvas.Chart.GetHitInfo(pf.X, pf.Y);
            return new ObjectPoint(Manager.Canvas.Chart.DataProvider["DATE"][info.CursorPos], Area.AxisY.GetValueFromY(pf.Y));
        }

        /// <summary>
        /// Sign of the 2D cross product of AB and AC; for example A(0,0), B(10,0), C(0,5) gives
        /// 10*5-0*0=50 &gt; 0, so this returns true.
        /// </summary>
        public bool isLeft(PointF a, PointF b, PointF c) {
            return
            ((b.X - a.X) * (c.Y - a.Y) - (b.Y - a.Y) * (c.X - a.X)) > 0;
        }

        public override void Draw(Graphics g) {
            base.Draw(g);
            PointF pointA = ToPointF(ControlPoints[0]);
            PointF pointB = ToPointF(ControlPoints[1]);
            PointF pointC = ToPointF(ControlPoints[2]);
            // When C coincides with A there is no width to measure, so only the base segment is
            // drawn and `lines` keeps its previous contents.
            if (pointA.Equals(pointC)) {
                g.DrawLine(LinePen.GetPen(), pointA, pointB);
                return;
            }
            oldDistance = GraphicsUtil.Line.LineToPointDistance2D(pointA, pointB, pointC);

            PointF midPoint =  new PointF(pointA.X + (pointB.X - pointA.X) / 2, pointA.Y + (pointB.Y - pointA.Y) / 2);

            float k = 1;

            bool isLeftSid = isLeft(pointA, pointB, pointC);
            if (locationState == -1) {
                lfSide = isLeftSid;
                locationState = 1;
            }

            // Distance is always positive and GetParallelLine offsets to the negative side of A-B,
            // so when C lies on the positive side the offset sign is flipped here.
            if (isLeftSid) {
                k *= -1;
            }

            GraphicsUtil.Line prev = GraphicsUtil.Line.Empty;
            lines.Clear();
            // Example: a distance of 40 px with split {0,.25,.5,.75,1} gives offsets 0, 10, 20, 30
            // and 40 px. Each line is stretched 20000 px both ways to span the view, and the four
            // bands between neighbours are filled in the colour of the outer line's pen.
            for (int level = 0; level < split.Length; level++) {
                Pen pen = Pens[level].GetPen();

                GraphicsUtil.Line l = GraphicsUtil.GetParallelLine(pointA, pointB, (float)(split[level] * (oldDistance * k)));
                parallelLine = l;
                PointF point3 = GraphicsUtil.GetRayAcrossPoints(l.Point1, l.Point2, 20000);
                PointF point4 = GraphicsUtil.GetRayAcrossPoints(l.Point2, l.Point1, 20000);

                g.DrawLine(Pens[level].GetPen(), point3, point4);
                // Level 0 has no earlier line, so filling starts at level 1. The quad runs new
                // start, old start, old end, new end so that the band's edges do not cross.
                if (!prev.IsEmpty) {
                    g.FillPolygon(new SolidBrush(Color.FromArgb(Transparet, pen.Color.R, pen.Color.G, pen.Color.B)),
                        new PointF[] { point3, prev.Point1, prev.Point2, point4 });
                }

                prev = new GraphicsUtil.Line(point3, point4);
                lines.Add(prev);
            }
        }

        public override ObjectInit[] RegObject() {
            ObjectInit[] res = new ObjectInit[1];
            res[0] = new ObjectInit("Equal Channel", typeof(EqualChannelObject), "InitChannel", "Channel", "ChannelE", 600);
            return res;
        }
    }
}
