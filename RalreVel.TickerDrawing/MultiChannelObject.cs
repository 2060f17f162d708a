/*
 * Draws a fan of parallel channels on both sides of a base line through control points A and B.
 * Spacing comes from the distance of point C to that line. Draw first extends A–B into a long ray,
 * then CalcLines builds 21 parallel lines at integer multiples of that distance and caches them
 * for both drawing and InObject hit tests. Adjacent lines are joined by translucent fills.
 * InitChannel has to run first to create `split` and the 21 pens that Draw indexes level by level.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Text;

namespace RalreVel.TickerDrawing {
    public class MultiChannelObject : MultiLevelObjectsBase {
        /// <summary>
        /// Fill alpha (0–255) for the bands between neighbouring lines; InitChannel sets 100.
        /// </summary>
        public int Transparet { get; set; }

        public override int ControlPointNum {
            get { return 3; }
        }

        public override int InitNum {
            get { return 3; }
        }
        
        /// <summary>
        /// Lines from the last CalcLines call; InObject tests against these, so it finds nothing
        /// before the first Draw or after a degenerate one.
        /// </summary>
        private List<GraphicsUtil.Line> lines = new List<GraphicsUtil.Line>();

        public MultiChannelObject() {
        }

        public void InitChannel() {
            Transparet = 100;
            ControlPoints = new ObjectPoint[ControlPointNum];
            InitPoints = new PointF[0];

            // Produces split = {-10, -9, …, 9, 10}, which is 21 multiples including 0 for the base
            // line itself.
            int n = 10; //-10, 10     
            split = new float[2 * n + 1];
            for (int i = -n; i <= n; i++) {
                split[i + n] = i;
            }            

            // There is one pen per split entry, so Pens[10] draws multiple 0, which lies on the
            // base line.
            Pens = new PenMapper[split.Length];
            Pens[0] = new PenMapper(Color.FromArgb(0xf5, 0x28, 0x28), 2);
            Pens[1] = new PenMapper(Color.FromArgb(0x95, 0xCC, 0x28), 1);
            Pens[2] = new PenMapper(Color.FromArgb(0x28, 0xCC, 0x28), 1);
            Pens[3] = new PenMapper(Color.FromArgb(0x28, 0xCC, 0x95), 1);
            Pens[4] = new PenMapper(Color.FromArgb(0x28, 0x95, 0xCC), 1);
            
            Pens[5] = new PenMapper(Color.FromArgb(0x80, 0x80, 0x80), 2);

            Pens[6] = new PenMapper(Color.FromArgb(0x28, 0x28, 0xCC), 1);
            Pens[7] = new PenMapper(Color.FromArgb(0xCC, 0x28, 0x28), 1);
            Pens[8] = new PenMapper(Color.FromArgb(0x95, 0x28, 0xCC), 1);
            Pens[9] = new PenMapper(Color.FromArgb(0xCC, 0x28, 0x95), 1);
            Pens[10] = new PenMapper(Color.FromArgb(0xCC, 0x28, 0x95), 1);

            Pens[11] = new PenMapper(Color.FromArgb(0x64, 0x64, 0x64), 1);
            Pens[12] = new PenMapper(Color.FromArgb(0x28, 0xCC, 0x28), 1);
            Pens[13] = new PenMapper(Color.FromArgb(0x28, 0xCC, 0x95), 1);
            Pens[14] = new PenMapper(Color.FromArgb(0x28, 0x95, 0xCC), 1);

            Pens[15] = new PenMapper(Color.FromArgb(200, 200, 140), 1);
            Pens[16] = new PenMapper(Color.FromArgb(0x95, 0xCC, 0x28), 1);

            Pens[17] = new PenMapper(Color.FromArgb(0xf5, 0x28, 0x28), 2);
            Pens[18] = new PenMapper(Color.FromArgb(0x95, 0x28, 0xCC), 1);
            Pens[19] = new PenMapper(Color.FromArgb(0xCC, 0x28, 0x95), 1);
            Pens[20] = new PenMapper(Color.FromArgb(0xf5, 0x28, 0x28), 2);
            
        }

        public override bool InObject(int X, int Y) {
            foreach (var line in lines) {
                if (InLineSegment(X, Y, line.Point1, line.Point2, 7)) {
                    return true;
                }
            }

            return false;
        }

        /// <summary>
        /// Takes the extended ray rather than the A–B segment, so every parallel line spans the
        /// same long stretch. When A equals B or C, it leaves `lines` empty and nothing is filled
        /// or hit.
        /// </summary>
        private void CalcLines(PointF rayStart, PointF rayEnd) {
            lines.Clear();
            PointF pointA = ToPointF(ControlPoints[0]);
            PointF pointB = ToPointF(ControlPoints[1]);
            PointF pointC = ToPointF(ControlPoints[2]);
            if (pointA.Equals(pointB)||pointA.Equals(pointC)) {
                return;
            }
            // Distance of C from line A–B, computed with the method's extra flag set; each level's
            // offset scales this one value.
            double distance = GraphicsUtil.Line.LineToPointDistance2D(pointA, pointB, pointC,true);
            
            for (int level = 0; level < split.Length; level++) {
                // Example: with a distance of 15 px, level 0 sits at -150 px, level 10 on the base
                // line and level 20 at +150 px.
                GraphicsUtil.Line l = GraphicsUtil.GetParallelLine(rayStart, rayEnd, (float)(split[level] * distance));
                lines.Add(l);
            }
        }        

        public override void Draw(Graphics g) {
            // This sets smoothing on the caller's Graphics object, and the setting stays in effect
            // for whatever is drawn after this object.
            g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality;

            PointF pointA = ToPointF(ControlPoints[0]);
            PointF pointB = ToPointF(ControlPoints[1]);
            PointF pointC = ToPointF(ControlPoints[2]);

            // Pushes each end 20000 px outward past the opposite control point, so the base line
            // and its parallels run across the whole view.
            PointF rayStart = GraphicsUtil.GetRayAcrossPoints(pointB, pointA, 20000);
            PointF rayEnd = GraphicsUtil.GetRayAcrossPoints(pointA, pointB, 20000);
            
            g.DrawLine(LinePen.GetPen(), rayStart, rayEnd);

            CalcLines(rayStart, rayEnd);                     

            for (int level = 0; level < lines.Count; level++) {
                Pen pen = Pens[level].GetPen();

                GraphicsUtil.Line l = lines[level];
                g.DrawLine(pen, l.Point1, l.Point2);
                // Every band from level 1 up joins this line to the previous one in the current
                // pen's colour. The point list repeats Point1 to close the quad explicitly.
                if (level > 0) {
                    GraphicsUtil.Line prev = lines[level - 1];
                    g.FillPolygon(new SolidBrush(Color.FromArgb(Transparet, pen.Color.R, pen.Color.G, pen.Color.B)),
                        new PointF[] { l.Point1, prev.Point1, prev.Point2, l.Point2, l.Point1 });
                }
            }
        }

        public override ObjectInit[] RegObject() {
            ObjectInit[] res = new ObjectInit[1];
            res[0] = new ObjectInit("Channels", typeof(MultiChannelObject), "InitChannel", "Channel", "ChannelM");
            return res;
        }
    }
}
