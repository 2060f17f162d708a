/*
 * Tests paint drawings on a Windows Forms chart and compare bitmaps taken before and after.
 * NewChart builds a 600 by 400 chart over 60 synthetic daily bars with an ObjectManager. Create
 * makes a drawing by reflection from its type and an optional parameterless init method, then sets
 * control points from (bar offset, price) pairs. Draw renders the chart before the drawing is
 * added and again after. The assertions check pixel changes in a small square around screen
 * points, selection through the protected OnMouseDown, hit-testing, RegObject entries and how
 * placeholders are replaced. Each test builds its own chart, but the like image and the animation
 * flag are static and shared.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using RalreVel;
using RalreVel.DataProvider;
using RalreVel.TickerDrawing;
using RalreVel.TickerDrawing.TickerAnimation;
using RalreVel.TickerForm;
using Xunit;

namespace ChartDrawing.Tests
{
    /// <summary>RalreVel.TickerDrawing's drawings on a chart bound to 60 daily bars; points are (bar, price) pairs.</summary>
    public class DrawingTests
    {
        /// <summary>
        /// Origin for every bar offset: NewChart dates bar i and Points dates offset i from it, so
        /// a point with offset 20 sits on bar 20.
        /// </summary>
        static readonly DateTime Day0 = new DateTime(2024, 1, 1);

        /// <summary>
        /// Runs once for the class, so every test that paints an ImagedMarkObject gets the same 16
        /// by 16 bitmap, filled through a Graphics that is disposed straight after.
        /// </summary>
        static DrawingTests()
        {
            // ChartControl hands the like mark its image; here a blue square.
            ImagedMarkObject.LikeImage = new Bitmap(16, 16);
            using (Graphics g = Graphics.FromImage(ImagedMarkObject.LikeImage))
                g.Clear(Color.Blue);
        }

        static ChartWinControl NewChart(out ObjectManager manager)
        {
            // Sixty bars cover every offset used below; the largest is 55, in the moved Three
            // Drivers point.
            const int n = 60;
            double[] o = new double[n], h = new double[n], l = new double[n], c = new double[n], v = new double[n], d = new double[n];
            for (int i = 0; i < n; i++)
            {
                d[i] = Day0.AddDays(i).ToOADate();
                // Close swings between 100 and 120 around 110, with a period of about 38 bars; i =
                // 9 gives 110 + 10·sin(1.5) ≈ 119.97. The test prices 100 to 118 stay inside this
                // range.
                c[i] = 110 + 10 * Math.Sin(i / 6.0);
                // Open alternates one above and one below close, and high and low sit one beyond
                // them, so each bar spans 3 price units.
                o[i] = c[i] + (i % 2 == 0 ? 1 : -1);
                h[i] = Math.Max(o[i], c[i]) + 1;
                l[i] = Math.Min(o[i], c[i]) - 1;
                // Volume rises from 1000 at bar 0 to 1590 at bar 59, which is the range the
                // placeholder test's prices of 1200 to 1400 fall in.
                v[i] = 1000 + 10 * i;
            }
            var data = new CommonDataProvider(null);
            data.LoadBinary(new[] { o, h, l, c, v, d, c });
            // Every chart has the same fixed size, so bitmaps from separate charts can be compared
            // pixel for pixel, as the Three Drivers test does.
            var chart = new ChartWinControl { Size = new Size(600, 400) };
            chart.Chart.DataProvider = data;
            manager = new ObjectManager(chart);
            return chart;
        }

        static Bitmap Render(ChartWinControl chart)
        {
            // Each call allocates a new bitmap of the control's size and paints the whole client
            // area into it.
            var bitmap = new Bitmap(chart.Width, chart.Height);
            chart.DrawToBitmap(bitmap, chart.ClientRectangle);
            return bitmap;
        }

        /// <summary>Made as ChartControl's catalogue makes a drawing: its type, then its init method.</summary>
        static BaseObject Create(Type type, string init, double[] barPrice)
        {
            // The type needs a public parameterless constructor. If a named init method has no
            // parameterless overload, GetMethod returns null and the Invoke call throws.
            var o = (BaseObject)Activator.CreateInstance(type);
            if (!string.IsNullOrEmpty(init))
                type.GetMethod(init, Type.EmptyTypes).Invoke(o, null);
            o.ObjectType = new ObjectInit(type.Name, type, init);
            // ControlPointNum is read after init has run. With null pairs, the drawing gets a
            // zigzag with as many points as it declares.
            o.ControlPoints = Points(barPrice ?? Zigzag(o.ControlPointNum));
            return o;
        }

        static ObjectPoint[] Points(double[] barPrice)
        {
            // Even indexes hold bar offsets and odd ones hold prices, so {20, 110} gives one point
            // at bar 20, price 110. A trailing odd element is ignored.
            return Enumerable.Range(0, barPrice.Length / 2).Select(i => new ObjectPoint(Day0.AddDays(barPrice[2 * i]).ToOADate(), barPrice[2 * i + 1])).ToArray();
        }

        static double[] Zigzag(int count)
        {
            // Bars step by 7 from 5, and prices alternate around 106 and 116 while rising 0.5 per
            // point. Count 3 gives {5, 106, 12, 116.5, 19, 107}.
            return Enumerable.Range(0, count).SelectMany(i => new double[] { 5 + 7 * i, (i % 2 == 0 ? 106 : 116) + i * 0.5 }).ToArray();
        }

        static bool ChangedNear(Bitmap before, Bitmap after, PointF p, int radius = 10)
        {
            // Scans a square of side 2·radius+1 around the truncated point and returns on the
            // first differing pixel. Bounds are checked against after only, so both bitmaps must
            // be the same size.
            for (int x = (int)p.X - radius; x <= p.X + radius; x++)
                for (int y = (int)p.Y - radius; y <= p.Y + radius; y++)
                    if (x >= 0 && y >= 0 && x < after.Width && y < after.Height && before.GetPixel(x, y) != after.GetPixel(x, y))
                        return true;
            return false;
        }

        /// <summary>Draws the drawing on a fresh chart and returns the pixels before and after it.</summary>
        static Tuple<Bitmap, Bitmap> Draw(BaseObject o, Action<ObjectManager> prepare = null)
        {
            ObjectManager manager;
            ChartWinControl chart = NewChart(out manager);
            // The baseline has no drawing on it.
            Bitmap before = Render(chart);
            ObjectPoint[] points = (ObjectPoint[])o.ControlPoints.Clone();
            manager.Objects.Add(o);
            if (prepare != null)
                prepare(manager);
            // The first paint lets placeholders convert and channels settle, as the first mouse moves would.
            Render(chart);
            o.ControlPoints = points;
            return Tuple.Create(before, Render(chart));
        }

        public static IEnumerable<object[]> Families()
        {
            // Offsets and prices for one, two and three point drawings.
            double[] one = { 20, 110 }, two = { 10, 105, 30, 117 }, three = { 10, 105, 25, 117, 40, 108 };
            // At bar 25, the line through the first two channel points is at 105 + 7·15/30 =
            // 108.5. channel puts the third point 9.5 above it, below puts it 8.5 under, and level
            // puts it 3.5 under.
            double[] channel = { 10, 105, 40, 112, 25, 118 }, below = { 10, 105, 40, 112, 25, 100 }, level = { 10, 105, 40, 112, 25, 105 }, fork = { 10, 110, 25, 118, 30, 104 }, band = { 10, 110, 40, 112 };
            return new[]
            {
                new object[] { typeof(TextAreaObject), "InitText", one },
                new object[] { typeof(BalloonObject), "InitText", one },
                new object[] { typeof(CalloutObject), "InitText", two },
                new object[] { typeof(NumbersCircleObject), "InitNumber1", one },
                new object[] { typeof(LettersCircleObject), "InitLetterA", one },
                new object[] { typeof(CustomCircleTextObject), "InitText", one },
                new object[] { typeof(ArrowsObject), "InitArrowUp", one },
                new object[] { typeof(ImagedMarkObject), "InitLike", one },
                new object[] { typeof(TickerFibonacciLineObject), "InitFibonacci", two },
                new object[] { typeof(TickerFibonacciAObject), "InitFibo", two },
                new object[] { typeof(TickerPrecentObject), "InitFibo", two },
                new object[] { typeof(TickerPrecentAObject), "InitFibo", two },
                new object[] { typeof(TickerFibonacciLineProjectionObject), "InitFibonacciP", three },
                new object[] { typeof(FibonacciLineProjectionObject), "InitPercentP", three },
                new object[] { typeof(TickerFibonacciProjectionObject), "InitFibo", three },
                new object[] { typeof(TickerPercentProjectionObject), "InitFibo", three },
                new object[] { typeof(FiboChannelObject), "InitFibo", channel },
                new object[] { typeof(FiboChannelObject), "InitFibo", level },
                new object[] { typeof(EqualChannelObject), "InitChannel", channel },
                new object[] { typeof(EqualChannelObject), "InitChannel", below },
                new object[] { typeof(EquidistantChannelObject), "", channel },
                new object[] { typeof(MultiChannelObject), "InitChannel", channel },
                new object[] { typeof(FiboFanObject), "InitFan", two },
                new object[] { typeof(FiboSpeedResistanceFanObject), "InitFibo", two },
                new object[] { typeof(FiboCycleObject), "InitFibo", two },
                new object[] { typeof(FiboWidgetObject), "InitFibo", three },
                new object[] { typeof(GannBoxObject), "InitGann", two },
                new object[] { typeof(GannFanObject), "InitGann", two },
                new object[] { typeof(GannSquareObject), "InitGann", new double[] { 10, 117, 20, 110 } },
                new object[] { typeof(PitchForkObject), "InitFork", fork },
                new object[] { typeof(SchiffPitchForkObject), "InitFork", fork },
                new object[] { typeof(InsidePitchForkObject), "InitFork", fork },
                new object[] { typeof(PitchFanObject), "InitFork", fork },
                new object[] { typeof(TironeIntervalsObject), "InitInterval", band },
                new object[] { typeof(QuadrantIntervalObject), "InitInterval", band },
                new object[] { typeof(Tirone_QuadrantObject), "InitTironeLevels", band },
                new object[] { typeof(ElliottWaveMinorObject), "InitElliott", null },
                new object[] { typeof(ElliottWaveCircleObject), "InitElliott", null },
                new object[] { typeof(ElliottWaveSubminuetteObject), "InitElliott", null },
                new object[] { typeof(ElliottWaveMinorRetracementObject), "InitElliott", null },
                new object[] { typeof(ElliottWaveMajorRetracementObject), "InitElliott", null },
                new object[] { typeof(XABCDPatternObject), "InitPattern", null },
                new object[] { typeof(ZeroXABCDPatternObject), "InitPattern", null },
                new object[] { typeof(ThreeDriversPatternObject), "InitPattern", null },
                new object[] { typeof(TrianglePatternObject), "InitPattern", null },
                new object[] { typeof(TickerMultiArcObject), null, two },
            };
        }

        [Theory]
        [MemberData(nameof(Families))]
        public void DrawingPaintsWhereItsPointsMap(Type type, string init, double[] barPrice)
        {
            // Every control point must have at least one changed pixel within 10 pixels of where
            // it maps on screen.
            BaseObject o = Create(type, init, barPrice);
            var pixels = Draw(o);
            foreach (ObjectPoint p in o.ControlPoints)
                Assert.True(ChangedNear(pixels.Item1, pixels.Item2, o.ToPointF(p)), type.Name + " left " + o.ToPointF(p) + " unchanged");
        }

        [Fact]
        public void ChannelDrawsThroughItsThirdPointFromTheFirstPaint()
        {
            ObjectManager manager;
            ChartWinControl chart = NewChart(out manager);
            Bitmap before = Render(chart);
            // Unlike Draw, there is no paint before the checked one and no restoring of points, so
            // the third point, below the line, must show from the very first paint.
            BaseObject o = Create(typeof(EquidistantChannelObject), "", new double[] { 10, 105, 40, 112, 25, 100 });
            // Captured before the paint, so the check uses the point as created.
            ObjectPoint c = o.ControlPoints[2];
            manager.Objects.Add(o);
            Bitmap after = Render(chart);
            Assert.True(ChangedNear(before, after, o.ToPointF(c)));
        }

        [Fact]
        public void CandleCounterPaintsItsCountBetweenItsPoints()
        {
            BaseObject o = Create(typeof(CountCandlesObject), "InitCount", new double[] { 10, 105, 30, 117 });
            // The drawing is selected before the first paint. The check is at the screen midpoint
            // of its two points.
            var pixels = Draw(o, m => m.SelectedObject = o);
            PointF a = o.ToPointF(o.ControlPoints[0]), b = o.ToPointF(o.ControlPoints[1]);
            Assert.True(ChangedNear(pixels.Item1, pixels.Item2, new PointF((a.X + b.X) / 2, (a.Y + b.Y) / 2)));
        }

        [Fact]
        public void AnimationPaintsAsItRuns()
        {
            ObjectManager manager;
            ChartWinControl chart = NewChart(out manager);
            // Reading Handle forces the control's window to be created before anything is painted.
            IntPtr handle = chart.Handle;
            Bitmap before = Render(chart);
            BaseObject o = Create(typeof(TextEnterAnimation), "InitObject", new double[] { 20, 110 });
            manager.Objects.Add(o);
            try
            {
                Render(chart);
                // Waits 300 ms between the first paint and the checked one. The comparison is with
                // the bitmap taken before the object was added.
                Thread.Sleep(300);
                Assert.True(ChangedNear(before, Render(chart), o.ToPointF(o.ControlPoints[0])));
            }
            finally
            {
                // The flag is static, so it is cleared even when the assertion fails, to keep it
                // from reaching later tests.
                AnimatedObject.EngineRunning = false;
            }
        }

        [Fact]
        public void ClickOnDrawnLineSelectsIt()
        {
            ObjectManager manager;
            ChartWinControl chart = NewChart(out manager);
            BaseObject o = Create(typeof(FiboChannelObject), "InitFibo", new double[] { 10, 105, 40, 112, 25, 118 });
            manager.Objects.Add(o);
            Render(chart);
            // The channel's level 1 runs from point 3 parallel to points 1-2; click half way along it.
            PointF a = o.ToPointF(o.ControlPoints[0]), b = o.ToPointF(o.ControlPoints[1]), c = o.ToPointF(o.ControlPoints[2]);
            // OnMouseDown is protected on Control. Calling it through reflection sends the click
            // without a window message.
            MethodInfo mouseDown = typeof(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic | BindingFlags.Instance);
            mouseDown.Invoke(chart, new object[] { new MouseEventArgs(MouseButtons.Left, 1, (int)(c.X + (b.X - a.X) / 2), (int)(c.Y + (b.Y - a.Y) / 2), 0) });
            Assert.Same(o, manager.SelectedObject);
            // A click in the same column but 290 pixels down is expected to clear the selection.
            mouseDown.Invoke(chart, new object[] { new MouseEventArgs(MouseButtons.Left, 1, (int)c.X, 290, 0) });
            Assert.Null(manager.SelectedObject);
        }

        [Fact]
        public void ArrowHitTestBeforePaintOrOnAnUndrawnKindMatchesItsPointOnly()
        {
            // Each init gets a fresh chart. Only the thumb kind is painted before testing, the up
            // arrow is not, and both must hit at their point and miss 50 pixels to the right.
            foreach (string init in new[] { "InitArrowUp", "InitThumUp" })
            {
                ObjectManager manager;
                ChartWinControl chart = NewChart(out manager);
                BaseObject o = Create(typeof(ArrowsObject), init, new double[] { 20, 110 });
                manager.Objects.Add(o);
                if (init == "InitThumUp")
                    Render(chart);
                PointF p = o.ToPointF(o.ControlPoints[0]);
                Assert.True(o.InObject((int)p.X, (int)p.Y));
                Assert.False(o.InObject((int)p.X + 50, (int)p.Y));
            }
        }

        [Fact]
        public void ThreeDriversSecondRatioIsOfTheDashedSecondDrive()
        {
            // Moving only the seventh point far right leaves the ratio on the dashed line 4-6 unchanged.
            double[] near = Zigzag(7), far = (double[])near.Clone();
            far[12] = 55;
            far[13] = 140;
            var pixels = new List<Bitmap>();
            PointF mid = PointF.Empty;
            foreach (double[] points in new[] { near, far })
            {
                ObjectManager manager;
                ChartWinControl chart = NewChart(out manager);
                BaseObject o = Create(typeof(ThreeDriversPatternObject), "InitPattern", points);
                manager.Objects.Add(o);
                pixels.Add(Render(chart));
                // Points 4 and 6 are the same in both runs, so the midpoint kept from the last
                // pass fits both bitmaps.
                PointF p4 = o.ToPointF(o.ControlPoints[3]), p6 = o.ToPointF(o.ControlPoints[5]);
                mid = new PointF((p4.X + p6.X) / 2, (p4.Y + p6.Y) / 2);
            }
            // No pixel within 15 pixels of the midpoint may differ between the two charts.
            Assert.False(ChangedNear(pixels[0], pixels[1], mid, 15));
        }

        [Fact]
        public void RegObjectNamesItsOwnKind()
        {
            var wrong = new List<string>();
            // Every type in the assembly that holds TickerTextBase is checked. Non-drawings, types
            // that inherit RegObject without declaring it, and types with no parameterless
            // constructor are skipped.
            foreach (Type t in typeof(TickerTextBase).Assembly.GetTypes())
            {
                MethodInfo reg = t.GetMethod("RegObject");
                if (!typeof(BaseObject).IsAssignableFrom(t) || reg.DeclaringType != t || t.GetConstructor(Type.EmptyTypes) == null)
                    continue;
                // Each entry must name the same type or a subtype. A non-empty init name must
                // resolve to a parameterless method on that type. All failures are gathered, so
                // the message lists every bad entry at once.
                foreach (ObjectInit e in ((BaseObject)Activator.CreateInstance(t)).RegObject())
                    if (e.BaseType == null || !t.IsAssignableFrom(e.BaseType)
                        || (!string.IsNullOrEmpty(e.InitMethod) && e.BaseType.GetMethod(e.InitMethod, Type.EmptyTypes) == null))
                        wrong.Add(t.Name + ": " + e.Name + " -> " + e.BaseType + "." + e.InitMethod);
            }
            // Joins every bad entry into the failure message.
            Assert.True(wrong.Count == 0, string.Join("; ", wrong));
        }

        [Fact]
        public void FibonacciPlaceholderBecomesItsKindKeepingPointsAndArea()
        {
            foreach (BaseObject placeholder in new BaseObject[] { new TickerFibonacciLineObject(), new TickerFibonacciLineProjectionObject() })
                foreach (ObjectInit entry in placeholder.RegObject())
                {
                    ObjectManager manager;
                    ChartWinControl chart = NewChart(out manager);
                    // Prices 1200 to 1400 lie in the volume range. Take keeps as many pairs as the
                    // placeholder declares, two or three.
                    BaseObject o = Create(entry.BaseType, entry.InitMethod, new double[] { 10, 1200, 25, 1400, 40, 1300 }.Take(2 * placeholder.ControlPointNum).ToArray());
                    FormulaArea volume = chart.Chart.Areas[1];
                    o.Area = volume;
                    manager.Objects.Add(o);
                    Render(chart);

                    // After one paint, the manager must hold exactly one object, whatever its
                    // type.
                    BaseObject fib = manager.Objects.Single();
                    string kind = fib.GetType().Name;
                    // An entry name starting with "Percent" must give a type whose name contains
                    // "Prec" or "Perc". A name ending in " A" must give a type ending in
                    // "AObject".
                    Assert.Equal(entry.Name.StartsWith("Percent"), kind.Contains("Prec") || kind.Contains("Perc"));
                    Assert.Equal(entry.Name.EndsWith(" A"), kind.EndsWith("AObject"));
                    // The resulting drawing keeps the points and the area set on the placeholder.
                    Assert.Equal(o.ControlPoints, fib.ControlPoints);
                    Assert.Same(volume, fib.Area);
                    Assert.Equal("VOL", fib.AreaName);
                }
        }
    }
}
