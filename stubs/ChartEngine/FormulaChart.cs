// Plain stand-in for the maker's chart engine (not in the project; no registry serves it): the chart a
// ChartWinControl shows. FormulaChart holds the bound data, its areas and the visible window of bars, lays
// the areas out by HeightPercent over an X axis strip, maps dates to pixels and answers hit tests (area,
// series, bar, splitter, axes); each FormulaArea computes its formulas' series, scales its Y axis to the
// visible data and paints grid, series, frame, labels and title.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;
using RalreVel.DataProvider;
using RalreVel.TickerForm;

namespace RalreVel
{
    public enum FormulaHitType { htNoWhere, htArea, htTitle, AxisX, AxisY, SplitterLine, Template }

    /// <summary>The side of the plot a Y axis stands on, in the order of the chart control's alignment list.</summary>
    public enum AxisPos { Right, Left }

    public partial class FormulaChart
    {
        const int TitleHeight = 16;
        IDataProvider dataProvider;
        int plotLeft, plotWidth;

        public FormulaChart(Control designer)
        {
            Canvas = new ChartCanvas(this, designer);
            CursorPen = new Pen(Color.Black);
            ShowXAxisInLastArea = true;
        }

        /// <summary>The whole chart, in the control's pixels.</summary>
        public Rectangle Rect;
        public ChartCanvas Canvas { get; private set; }
        public List<FormulaArea> Areas { get; } = new List<FormulaArea>();
        /// <summary>The visible window: bars StartBar to EndBar - 1.</summary>
        public int StartBar { get; set; }
        public int EndBar { get; set; }
        /// <summary>The bar under the mouse.</summary>
        public int CursorPos { get; set; }
        public Pen CursorPen { get; set; }
        public bool ShowXAxisInLastArea { get; set; }
        public string XCursorFormat { get; set; }
        public bool ExpandDate { get; set; }
        public bool ExtraNeedRedraw { get; set; }
        public Layout PriceLabelLayout { get; set; }

        FormulaArea selectedArea;

        /// <summary>The area last clicked, else the main area.</summary>
        public FormulaArea SelectedArea
        {
            get { return selectedArea != null && Areas.Contains(selectedArea) ? selectedArea : MainArea; }
            set { selectedArea = value; }
        }

        public FormulaArea MainArea
        {
            get { return Areas.Count > 0 ? Areas[0] : null; }
        }

        internal ChartWinControl Owner
        {
            get { return Canvas.DesignerControl as ChartWinControl; }
        }

        /// <summary>Binding data computes every area's formulas; a chart with no areas gets MAIN over VOL.</summary>
        public IDataProvider DataProvider
        {
            get { return dataProvider; }
            set
            {
                dataProvider = value;
                if (value == null)
                    return;
                if (Areas.Count == 0)
                {
                    AddArea("MAIN", 3);
                    AddArea("VOL", 1);
                }
                foreach (FormulaArea area in Areas)
                    area.Bind(value);
                StartBar = 0;
                EndBar = value.Count;
            }
        }

        public DateTime StartTime
        {
            get { return BarDate(StartBar); }
        }

        public DateTime EndTime
        {
            get { return BarDate(EndBar - 1); }
        }

        double[] Dates
        {
            get { return dataProvider == null ? new double[0] : dataProvider["DATE"]; }
        }

        DateTime BarDate(int bar)
        {
            double[] dates = Dates;
            return dates.Length == 0 ? DateTime.Today : DateTime.FromOADate(dates[Math.Max(0, Math.Min(bar, dates.Length - 1))]);
        }

        public int GetTotalBars()
        {
            return Dates.Length;
        }

        /// <summary>The bar of that date, else the first bar after it (the last bar past the end).</summary>
        public int DateToIndex(double date, int start)
        {
            double[] d = Dates;
            int i = Array.BinarySearch(d, date);
            return Math.Max(start, Math.Min(i >= 0 ? i : ~i, d.Length - 1));
        }

        /// <summary>A new area of one formula at index (at the end if past it).</summary>
        public FormulaArea InsertArea(int index, string formula, double heightPercent = 1)
        {
            var area = new FormulaArea(this, formula, heightPercent);
            area.Formulas.Add(formula);
            Areas.Insert(Math.Min(index, Areas.Count), area);
            return area;
        }

        public FormulaArea AddArea(string formula, double heightPercent = 1)
        {
            return InsertArea(Areas.Count, formula, heightPercent);
        }

        internal float ColumnWidth
        {
            get { return plotWidth / (float)Math.Max(1, EndBar - StartBar); }
        }

        /// <summary>X of the middle of a bar; a fractional index lies between bars.</summary>
        internal float IndexToX(double index)
        {
            return plotLeft + (float)((index - StartBar + 0.5) * ColumnWidth);
        }

        /// <summary>X of an OLE date: on its bar, between two bars, or past the data at the last spacing.</summary>
        internal float DateToX(double date)
        {
            double[] d = Dates;
            int n = d.Length;
            if (n < 2)
                return IndexToX(0);
            int i = Array.BinarySearch(d, date);
            if (i >= 0)
                return IndexToX(i);
            i = Math.Min(Math.Max(~i, 1), n - 1);
            return IndexToX(i - 1 + (date - d[i - 1]) / (d[i] - d[i - 1]));
        }

        FormulaAxisX XAxis
        {
            get { return Areas.Count == 0 ? null : Areas[Areas.Count - 1].AxisXs[0]; }
        }

        /// <summary>Places the areas in rect by their HeightPercent weights above the X axis strip.</summary>
        internal void Layout(Rectangle rect)
        {
            Rect = rect;
            if (Areas.Count == 0)
                return;
            FormulaAxisY y = MainArea.AxisY;
            int axisWidth = y.Visible ? y.Width : 0;
            plotLeft = rect.Left + (y.AxisPos == AxisPos.Left ? axisWidth : 0);
            plotWidth = Math.Max(1, rect.Width - axisWidth);
            int height = rect.Height - (XAxis.Visible ? XAxis.Height : 0);
            double total = Areas.Sum(a => Math.Max(0, a.HeightPercent));
            int top = rect.Top;
            for (int i = 0; i < Areas.Count; i++)
            {
                int h = i == Areas.Count - 1 ? rect.Top + height - top : (int)(height * Math.Max(0, Areas[i].HeightPercent) / (total > 0 ? total : 1));
                Areas[i].Rect = new Rectangle(plotLeft, top, plotWidth, Math.Max(0, h));
                top += h;
            }
        }

        /// <summary>Fits every area's Y axis to its visible bars.</summary>
        internal void FitAxes()
        {
            if (dataProvider != null)
                foreach (FormulaArea area in Areas)
                    area.FitAxisY(StartBar, Math.Min(EndBar, dataProvider.Count));
        }

        public FormulaHitInfo GetHitInfo(float x, float y)
        {
            int bar = (int)Math.Floor((x - plotLeft) / ColumnWidth) + StartBar;
            var hit = new FormulaHitInfo { CursorPos = Math.Max(0, Math.Min(bar, Dates.Length - 1)) };
            FormulaArea row = Areas.FirstOrDefault(a => y >= a.Rect.Top && y < a.Rect.Bottom);
            if (row == null)
            {
                hit.HitType = Areas.Count > 0 && y >= Areas[Areas.Count - 1].Rect.Bottom && y < Rect.Bottom ? FormulaHitType.AxisX : FormulaHitType.htNoWhere;
                return hit;
            }
            hit.Area = row;
            if (x < row.Rect.Left || x >= row.Rect.Right)
                hit.HitType = FormulaHitType.AxisY;
            else if (row != Areas[Areas.Count - 1] && y >= row.Rect.Bottom - 3)
                hit.HitType = FormulaHitType.SplitterLine;
            else
            {
                hit.HitType = y < row.Rect.Top + TitleHeight && x < row.Rect.Left + 150 ? FormulaHitType.htTitle : FormulaHitType.htArea;
                hit.Data = row.FormulaDataArray.LastOrDefault(d => row.Hits(d, hit.CursorPos, y));
                if (hit.Data != null)
                {
                    hit.Formula = hit.Data.ParentFormula;
                    hit.FormulaResult = row.Packages.FirstOrDefault(p => p.Contains(hit.Data));
                }
            }
            return hit;
        }

        internal void Paint(Graphics g, Rectangle rect)
        {
            Layout(rect);
            g.Clear(Canvas.DesignerControl.BackColor);
            if (dataProvider == null)
                return;
            int to = Math.Min(EndBar, dataProvider.Count);
            FitAxes();
            foreach (FormulaArea area in Areas)
                area.Paint(g, StartBar, to);
            FormulaAxisX axis = XAxis;
            if (axis == null || !axis.Visible)
                return;
            var strip = new Rectangle(rect.Left, Areas[Areas.Count - 1].Rect.Bottom, rect.Width, axis.Height);
            using (Brush back = axis.Back.BackGround.GetBrush())
                g.FillRectangle(back, strip);
            if (!axis.MajorTick.ShowText)
                return;
            double[] dates = Dates;
            int step = Math.Max(1, (int)(90 / ColumnWidth));
            using (Brush label = axis.LabelBrush.GetBrush())
                for (int i = StartBar; i < to; i += step)
                    g.DrawString(DateTime.FromOADate(dates[i]).ToString(axis.Format, CultureInfo.InvariantCulture), axis.LabelFont, label, IndexToX(i), strip.Top + 2);
        }
    }

    public partial class FormulaArea
    {
        const float Tolerance = 4;

        public FormulaArea(FormulaChart chart, string name, double heightPercent)
        {
            Canvas = chart.Canvas;
            Name = name;
            HeightPercent = heightPercent;
            AxisYs.Add(new FormulaAxisY(this));
            AxisXs.Add(new FormulaAxisX());
            Labels.Add(new FormulaLabel());
            Back = new FormulaBack(Color.White);
            BarPens = new[] { new Pen(Color.Green), new Pen(Color.Black), new Pen(Color.Red) };
            BarBrushes = new Brush[] { Brushes.Green, Brushes.Black, Brushes.Red };
            Colors = new[] { Color.Red, Color.Black, Color.Green };
            LinePen = new Pen(Color.Blue);
            NameBrush = Brushes.Black;
        }

        /// <summary>The area's plot, in the control's pixels (its Y axis labels lie beside it).</summary>
        public Rectangle Rect;
        public ChartCanvas Canvas { get; private set; }
        public string Name { get; set; }
        /// <summary>Weight of the area's height against the other areas.</summary>
        public double HeightPercent { get; set; }
        public FormulaCollection Formulas { get; } = new FormulaCollection();
        /// <summary>One package a formula, in the order of Formulas.</summary>
        public List<FormulaPackage> Packages { get; } = new List<FormulaPackage>();
        public FormulaDataArrayCollection FormulaDataArray { get; } = new FormulaDataArrayCollection();
        public List<FormulaAxisY> AxisYs { get; } = new List<FormulaAxisY>();
        public List<FormulaAxisX> AxisXs { get; } = new List<FormulaAxisX>();
        public List<FormulaLabel> Labels { get; } = new List<FormulaLabel>();
        public FormulaData SelectedData { get; set; }
        public FormulaBase SelectedFormula { get; set; }
        public FormulaBack Back { get; private set; }
        /// <summary>Price bar pens and brushes: 0 rising bars, 2 falling bars.</summary>
        public Pen[] BarPens { get; private set; }
        public Brush[] BarBrushes { get; private set; }
        public Color[] Colors { get; private set; }
        /// <summary>The pen of the price line.</summary>
        public Pen LinePen { get; private set; }
        public Brush NameBrush { get; set; }

        public FormulaAxisY AxisY
        {
            get { return AxisYs[0]; }
        }

        public IDataProvider DataProvider
        {
            get { return Canvas.Chart.DataProvider; }
        }

        public bool IsMain
        {
            get { return this == Canvas.Chart.MainArea; }
        }

        /// <summary>Computes each formula's package and lists all their series; a selected series of a formula
        /// still there stays selected (its new values).</summary>
        internal void Bind(IDataProvider dp)
        {
            FormulaBase selected = SelectedData == null ? null : SelectedData.ParentFormula;
            int series = Packages.Select(p => p.IndexOf(SelectedData)).DefaultIfEmpty(-1).Max();
            Packages.Clear();
            FormulaDataArray.Clear();
            foreach (FormulaBase formula in Formulas)
            {
                FormulaPackage package = formula.Run(dp);
                Packages.Add(package);
                FormulaDataArray.AddRange(package);
            }
            int at = Formulas.IndexOf(selected);
            SelectedData = at >= 0 && series >= 0 && series < Packages[at].Count ? Packages[at][series] : null;
            if (!Formulas.Contains(SelectedFormula))
                SelectedFormula = null;
        }

        double[] Column(string name)
        {
            return Canvas.Chart.DataProvider[name];
        }

        /// <summary>Whether the series lies under y at the bar: within the bar's range, the stick, or near the line.</summary>
        internal bool Hits(FormulaData d, int bar, float y)
        {
            double v = d[bar];
            if (double.IsNaN(v) || d.RenderType == FormulaRenderType.FillRGN)
                return false;
            Func<double, float> calc = YOf(d);
            float y1 = calc(v), y2 = y1;
            if (d.RenderType == FormulaRenderType.OHLC)
            {
                y1 = calc(Column("HIGH")[bar]);
                y2 = calc(Column("LOW")[bar]);
            }
            else if (d.RenderType == FormulaRenderType.Stick || d.RenderType == FormulaRenderType.LineCurve || d.RenderType == FormulaRenderType.Moneystick)
                y2 = calc(0);
            return y >= Math.Min(y1, y2) - Tolerance && y <= Math.Max(y1, y2) + Tolerance;
        }

        /// <summary>Scales the Y axis to the bars from..to-1 of its series (but those on their own scale).</summary>
        internal void FitAxisY(int from, int to)
        {
            double min = double.MaxValue, max = double.MinValue;
            foreach (FormulaData fd in FormulaDataArray)
            {
                bool bars = fd.RenderType == FormulaRenderType.OHLC;
                if (fd.RenderType == FormulaRenderType.FillRGN || OwnScale(fd))
                    continue;
                if (fd.RenderType == FormulaRenderType.Stick || fd.RenderType == FormulaRenderType.LineCurve || fd.RenderType == FormulaRenderType.Moneystick)
                    min = Math.Min(min, 0);
                for (int i = from; i < to; i++)
                {
                    double low = bars ? Column("LOW")[i] : fd[i], high = bars ? Column("HIGH")[i] : fd[i];
                    if (!double.IsNaN(low)) min = Math.Min(min, low);
                    if (!double.IsNaN(high)) max = Math.Max(max, high);
                }
            }
            if (min > max)
            {
                min = 0;
                max = 1;
            }
            double pad = max > min ? (max - min) * 0.05 : 1;
            AxisY.MinY = min - pad;
            AxisY.MaxY = max + pad;
        }

        static bool OwnScale(FormulaData fd)
        {
            return fd.ParentFormula != null && fd.ParentFormula.OwnScale;
        }

        /// <summary>The pixel row of a value of the series: on the Y axis, or for a formula on its own scale
        /// ("OverlayV!") from zero at the bottom of the area to its highest visible value a third up.</summary>
        internal Func<double, float> YOf(FormulaData fd)
        {
            if (!OwnScale(fd))
                return AxisY.CalcY;
            FormulaChart chart = Canvas.Chart;
            double max = Enumerable.Range(chart.StartBar, Math.Max(0, Math.Min(chart.EndBar, fd.Length) - chart.StartBar)).Select(i => fd[i]).Where(v => !double.IsNaN(v)).DefaultIfEmpty(1).Max();
            return v => Rect.Bottom - (float)(v / (max > 0 ? max : 1) * Rect.Height / 3);
        }

        /// <summary>Paints back, grid, series, frame, labels and title of the bars from..to-1.</summary>
        internal void Paint(Graphics g, int from, int to)
        {
            using (Brush back = Back.BackGround.GetBrush())
                g.FillRectangle(back, Rect);
            FormulaChart chart = Canvas.Chart;
            double[] ticks = Enumerable.Range(1, 3).Select(k => AxisY.MinY + (AxisY.MaxY - AxisY.MinY) * k / 4).ToArray();
            if (AxisY.MajorTick.ShowLine)
                using (Pen grid = AxisY.MajorTick.LinePen.GetPen())
                    foreach (double value in ticks)
                        g.DrawLine(grid, Rect.Left, AxisY.CalcY(value), Rect.Right, AxisY.CalcY(value));
            if (AxisXs[0].MajorTick.ShowLine)
                using (Pen grid = AxisXs[0].MajorTick.LinePen.GetPen())
                    for (int i = from; i < to; i += Math.Max(1, (int)(90 / chart.ColumnWidth)))
                        g.DrawLine(grid, chart.IndexToX(i), Rect.Top, chart.IndexToX(i), Rect.Bottom);

            var state = g.Save();
            g.SetClip(Rect);
            foreach (FormulaData fd in FormulaDataArray)
                PaintSeries(g, fd, from, to);
            g.Restore(state);

            using (var frame = new Pen(Back.FrameColor))
                g.DrawRectangle(frame, Rect);
            if (AxisY.Visible && AxisY.MajorTick.ShowText)
                using (Brush label = AxisY.LabelBrush.GetBrush())
                    foreach (double value in ticks)
                        g.DrawString(value.ToString(AxisY.Format, CultureInfo.InvariantCulture), AxisY.LabelFont, label,
                            AxisY.AxisPos == AxisPos.Left ? Rect.Left - AxisY.Width : Rect.Right + 2, AxisY.CalcY(value) - 6);
            g.DrawString(string.Join("  ", Formulas.Select(f => f.FormulaName)), AxisY.LabelFont, NameBrush, Rect.Left + 2, Rect.Top + 2);
        }

        /// <summary>Draws one series by its RenderType; NaN bars are skipped.</summary>
        void PaintSeries(Graphics g, FormulaData fd, int from, int to)
        {
            FormulaChart chart = Canvas.Chart;
            float w = chart.ColumnWidth, half = Math.Max(1, w * 0.35f);
            Func<double, float> y = YOf(fd);
            if (fd.RenderType == FormulaRenderType.OHLC)
            {
                PaintBars(g, from, to, half);
                return;
            }
            if (fd.RenderType == FormulaRenderType.FillRGN)
            {
                double[] cond, price2;
                fd.SubData.TryGetValue("COND", out cond);
                if (!fd.SubData.TryGetValue("PRICE2", out price2))
                    return;
                using (Brush fill = fd.AreaBrush == null ? new SolidBrush(Color.FromArgb(50, fd.FormulaUpColor)) : (Brush)fd.AreaBrush.Clone())
                    for (int i = from; i + 1 < to && i + 1 < fd.Length && i + 1 < price2.Length; i++)
                        if ((cond == null || (cond[i] == 1 && cond[i + 1] == 1)) && !double.IsNaN(fd[i] + fd[i + 1] + price2[i] + price2[i + 1]))
                            g.FillPolygon(fill, new[] { new PointF(chart.IndexToX(i), y(fd[i])), new PointF(chart.IndexToX(i + 1), y(fd[i + 1])),
                                new PointF(chart.IndexToX(i + 1), y(price2[i + 1])), new PointF(chart.IndexToX(i), y(price2[i])) });
                return;
            }
            double[] open = Column("OPEN"), close = Column("CLOSE");
            PointF? last = null;
            for (int i = from; i < to; i++)
            {
                double v = fd[i];
                if (double.IsNaN(v))
                {
                    last = null;
                    continue;
                }
                bool up = fd.SameColor || (fd.Name == "VOL" ? i < close.Length && close[i] >= open[i] : i == 0 || !(v < fd[i - 1]));
                Color color = Color.FromArgb(fd.Alpha, up ? fd.FormulaUpColor : fd.FormulaDownColor);
                var p = new PointF(chart.IndexToX(i), y(v));
                using (var pen = new Pen(color, Math.Max(1, fd.LineWidth)) { DashStyle = fd.DashStyle })
                using (var brush = new SolidBrush(color))
                    switch (fd.RenderType)
                    {
                        case FormulaRenderType.Stick:
                            g.FillRectangle(brush, p.X - half, Math.Min(p.Y, y(0)), 2 * half, Math.Abs(y(0) - p.Y));
                            break;
                        case FormulaRenderType.LineCurve:
                        case FormulaRenderType.Moneystick:
                            g.DrawLine(pen, p.X, y(0), p.X, p.Y);
                            break;
                        default:
                            if (fd.Dot == FormulaDot.Dot)
                                g.FillEllipse(brush, p.X - 1.5f, p.Y - 1.5f, 3, 3);
                            else if (last != null)
                                g.DrawLine(pen, last.Value, p);
                            if (fd.RenderType == FormulaRenderType.Area && last != null)
                                using (Brush fill = fd.AreaBrush == null ? new SolidBrush(Color.FromArgb(60, color)) : (Brush)fd.AreaBrush.Clone())
                                    g.FillPolygon(fill, new[] { last.Value, p, new PointF(p.X, Rect.Bottom), new PointF(last.Value.X, Rect.Bottom) });
                            break;
                    }
                last = p;
            }
        }

        /// <summary>The price bars in the chart's StockRenderType: candles, OHLC or HLC bars, or a close line.</summary>
        void PaintBars(Graphics g, int from, int to, float half)
        {
            FormulaChart chart = Canvas.Chart;
            StockRenderType style = chart.Owner == null ? StockRenderType.OHLCline : chart.Owner.StockRenderType;
            double[] open = Column("OPEN"), high = Column("HIGH"), low = Column("LOW"), close = Column("CLOSE");
            PointF? last = null;
            for (int i = from; i < to; i++)
            {
                if (double.IsNaN(open[i] + high[i] + low[i] + close[i]))
                {
                    last = null;
                    continue;
                }
                int k = close[i] >= open[i] ? 0 : 2;
                float x = chart.IndexToX(i), yo = AxisY.CalcY(open[i]), yc = AxisY.CalcY(close[i]);
                switch (style)
                {
                    case StockRenderType.CloseLine:
                    case StockRenderType.Line:
                    case StockRenderType.SingleLine:
                        var p = new PointF(x, yc);
                        if (last != null)
                            g.DrawLine(LinePen, last.Value, p);
                        last = p;
                        break;
                    case StockRenderType.CandleStick:
                    case StockRenderType.Candle:
                        g.DrawLine(BarPens[k], x, AxisY.CalcY(high[i]), x, AxisY.CalcY(low[i]));
                        g.FillRectangle(BarBrushes[k], x - half, Math.Min(yo, yc), 2 * half, Math.Max(1, Math.Abs(yo - yc)));
                        break;
                    default:
                        g.DrawLine(BarPens[k], x, AxisY.CalcY(high[i]), x, AxisY.CalcY(low[i]));
                        if (style != StockRenderType.HLC)
                            g.DrawLine(BarPens[k], x - half, yo, x, yo);
                        g.DrawLine(BarPens[k], x, yc, x + half, yc);
                        break;
                }
            }
        }
    }

    public partial class FormulaAxisY
    {
        readonly FormulaArea area;

        internal FormulaAxisY(FormulaArea area)
        {
            this.area = area;
            MaxY = 1;
            Width = 50;
            Visible = true;
            Format = "0.##";
            MajorTick = new FormulaTick();
            Back = new FormulaBack(Color.White);
            LabelBrush = new BrushMapper(Color.Black);
            LabelFont = new Font(FontFamily.GenericSansSerif, 8);
        }

        /// <summary>The values at the bottom and the top of the area.</summary>
        public double MinY { get; set; }
        public double MaxY { get; set; }
        public int Width { get; set; }
        public bool Visible { get; set; }
        public AxisPos AxisPos { get; set; }
        public string Format { get; set; }
        public FormulaTick MajorTick { get; private set; }
        public FormulaBack Back { get; private set; }
        public BrushMapper LabelBrush { get; private set; }
        public Font LabelFont { get; set; }

        public float CalcY(double value)
        {
            return area.Rect.Bottom - (float)((value - MinY) / (MaxY - MinY) * area.Rect.Height);
        }

        public double GetValueFromY(double y)
        {
            return MinY + (area.Rect.Bottom - y) / area.Rect.Height * (MaxY - MinY);
        }
    }

    public partial class FormulaAxisX
    {
        public FormulaAxisX()
        {
            Height = 18;
            Visible = true;
            Format = "yyyy-MM-dd";
            MajorTick = new FormulaTick();
            Back = new FormulaBack(Color.White);
            LabelBrush = new BrushMapper(Color.Black);
            LabelFont = new Font(FontFamily.GenericSansSerif, 8);
        }

        public int Height { get; set; }
        public bool Visible { get; set; }
        public string Format { get; set; }
        public DataCycle DataCycle { get; set; }
        public FormulaTick MajorTick { get; private set; }
        public FormulaBack Back { get; private set; }
        public BrushMapper LabelBrush { get; private set; }
        public Font LabelFont { get; set; }

        public void CopyFrom(FormulaAxisX other)
        {
            Height = other.Height;
            Visible = other.Visible;
            Format = other.Format;
            LabelFont = other.LabelFont;
            LabelBrush.Color = other.LabelBrush.Color;
            Back.BackGround.Color = other.Back.BackGround.Color;
        }
    }

    /// <summary>An area's or axis's background and frame.</summary>
    public partial class FormulaBack
    {
        public FormulaBack(Color back)
        {
            BackGround = new BrushMapper(back);
            FrameColor = Color.Gray;
        }

        public BrushMapper BackGround { get; private set; }
        public Color FrameColor { get; set; }
    }

    /// <summary>An axis's ticks: grid lines across the area and labels.</summary>
    public partial class FormulaTick
    {
        public FormulaTick()
        {
            LinePen = new PenMapper(Color.LightGray);
            ShowText = true;
        }

        public PenMapper LinePen { get; private set; }
        public bool ShowLine { get; set; }
        public bool ShowText { get; set; }
    }

    public partial class FormulaLabel
    {
        public Brush TextBrush { get; set; }
    }

    /// <summary>Settings applied to every area when data is bound; handed to BeforeApplySkin.</summary>
    public partial class FormulaSkin
    {
        public FormulaAxisY AxisY { get; } = new FormulaAxisY(null) { Format = null };
    }

    /// <summary>A layout text such as the price label's; held.</summary>
    public partial class Layout
    {
        public string Text { get; private set; }
        public Rectangle Rect { get; private set; }

        public static Layout ParseString(string text, Rectangle rect)
        {
            return new Layout { Text = text, Rect = rect };
        }
    }

    public partial class FormulaHitInfo
    {
        /// <summary>The bar under the point, kept within the data.</summary>
        public int CursorPos { get; set; }
        /// <summary>The area under the point, or null.</summary>
        public FormulaArea Area { get; set; }
        public FormulaHitType HitType { get; set; }
        /// <summary>The series under the point, its formula and that formula's package, or null.</summary>
        public FormulaData Data { get; set; }
        public FormulaBase Formula { get; set; }
        public FormulaPackage FormulaResult { get; set; }
    }

    public partial class NativePaintArgs : EventArgs
    {
        public NativePaintArgs(Graphics graphics)
        {
            Graphics = graphics;
        }

        public Graphics Graphics { get; private set; }
    }

    /// <summary>The visible window (StartBar to EndBar, both shown) within the bars FirstBar to LastBar.</summary>
    public partial class ViewChangedArgs : EventArgs
    {
        public int FirstBar { get; set; }
        public int LastBar { get; set; }
        public int StartBar { get; set; }
        public int EndBar { get; set; }
    }

    /// <summary>What the drawings paint on: the chart, the control showing it and its whole rectangle.</summary>
    public partial class ChartCanvas
    {
        internal ChartCanvas(FormulaChart chart, Control designer)
        {
            Chart = chart;
            DesignerControl = designer;
        }

        public FormulaChart Chart { get; private set; }
        public Control DesignerControl { get; private set; }

        public Rectangle Rect
        {
            get { return Chart.Rect; }
        }
    }

    /// <summary>Held by the interval drawings; nothing reads it.</summary>
    public class SegmentCollection { }
}
