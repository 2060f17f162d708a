/*
 * Draws a two-line channel: the base line A-B and a parallel line offset by C's perpendicular
 * distance on C's side. Each draw compares the control points with the copy saved on the previous
 * draw to find the single point that moved. The width is recomputed only on the first draw or when
 * C alone moved, so dragging A or B keeps the old width. After drawing, C is snapped onto the
 * parallel line and the points are saved again.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;

namespace RalreVel.TickerDrawing {
    public class EquidistantChannelObject : BaseObject {        

        public double oldDistance;
        public bool lfSide = false;
        private GraphicsUtil.Line parallelLine;

        public override int ControlPointNum {
            get { return 3; }
        }

        public override int InitNum {
            get { return 3; }
        }

        public int locationState = -1;
        public EquidistantChannelObject() {
            LinePen = new PenMapper(Color.Black, 1);

            ControlPoints = new ObjectPoint[ControlPointNum];
            // Zeros until the first SavePointsState; the first draw computes the width anyway
            // because locationState is still -1.
            OldControlPoints = new ObjectPoint[3] { new ObjectPoint(0, 0), new ObjectPoint(0, 0), new ObjectPoint(0, 0) };
        }

        public override bool InObject(int X, int Y) {
            PointF pointA = ToPointF(ControlPoints[0]);
            PointF pointB = ToPointF(ControlPoints[1]);
            PointF pointC = ToPointF(ControlPoints[2]);
            // Matches Draw, which draws no parallel line while C coincides with A; parallelLine is
            // the one stored by the last Draw.
            if (!pointA.Equals(pointC)) {
                if (InLineSegment(X, Y, parallelLine.Point1, parallelLine.Point2, 7)) {
                    return true;
                }
            }

            return InLineSegment(X, Y, pointA, pointB, 7);
        }

        public override RectangleF GetMaxRect() {
            return Area.Rect;
        }

        private ObjectPoint[] OldControlPoints;

        /// <summary>
        /// Returns the index of the one point that differs from the saved copy, or -1 when none or
        /// several changed.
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

        public void SavePointsState() {            
            for (int i = 0; i < ControlPoints.Length; i++) {
                OldControlPoints[i] = new ObjectPoint(ControlPoints[i].X, ControlPoints[i].Y);
            }
        }

        /// <summary>
        /// Maps a screen point to the date of the bar under X and the axis value at Y.
        /// </summary>
        public ObjectPoint ToObjectPoint(PointF pf) {
            FormulaHitInfo info = Manager.Canvas.Chart.GetHitInfo(pf.X, pf.Y);
            return new ObjectPoint(Manager.Canvas.Chart.DataProvider["DATE"][info.CursorPos], Area.AxisY.GetValueFromY(pf.Y));
        }        

        public bool isLeft(PointF a, PointF b, PointF c) {
            return
            ((b.X - a.X) * (c.Y - a.Y) - (b.Y - a.Y) * (c.X - a.X)) > 0;
        }

        public override void Draw(Graphics g) {
            base.Draw(g);
            int ind = GetMovingPointIndex();
            PointF pointA = ToPointF(ControlPoints[0]);
            PointF pointB = ToPointF(ControlPoints[1]);
            PointF pointC = ToPointF(ControlPoints[2]);

            g.DrawLine(LinePen.GetPen(), pointA, pointB);

            if (pointA.Equals(pointC)) {
                return;
            }

            // Example: dragging only B gives ind 1, so the distance is kept and the channel keeps
            // its width while it rotates.
            if ((ind == 2 && oldDistance != -1) || locationState == -1) {

                oldDistance = GraphicsUtil.Line.LineToPointDistance2D(pointA, pointB, pointC);
            }

            PointF midPoint = new PointF(pointA.X + (pointB.X - pointA.X) / 2, pointA.Y + (pointB.Y - pointA.Y) / 2);

            float k = 1;

            bool isLeftSid = isLeft(pointA, pointB, pointC);
            if (locationState == -1) {
                lfSide = isLeftSid;
                locationState = 1;
            }

            // The distance is never negative, so the offset sign is flipped to put the line on C's
            // side.
            if (isLeftSid) {
                k *= -1;
            }

            parallelLine = GraphicsUtil.GetParallelLine(pointA, pointB, (float)oldDistance * k);
            g.DrawLine(LinePen.GetPen(), parallelLine.Point1, parallelLine.Point2);
            // C is moved to the parallel line's midpoint, and the save that follows stores it, so
            // the next draw does not count this snap as a move.
            ControlPoints[2] = ToObjectPoint(new PointF(parallelLine.Point1.X + (parallelLine.Point2.X - parallelLine.Point1.X) / 2, parallelLine.Point1.Y + (parallelLine.Point2.Y - parallelLine.Point1.Y) / 2));
            SavePointsState();
        }

        public override ObjectInit[] RegObject() {
            ObjectInit[] res = new ObjectInit[1];
            res[0] = new ObjectInit("LinesChannel", typeof(EquidistantChannelObject), "", "Circle", "CircleM");
            return res;
        }
    }
}
