// Plain stand-in for the maker's chart engine (not in the project; no registry serves it): the chart a
// ChartWinControl shows. FormulaChart holds the bound data and the visible window of bars, lays its areas
// out by HeightPercent, maps dates to pixels and answers hit tests; each FormulaArea scales its Y axis to the
// visible data and paints its series (price bars, volume sticks or lines).
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using RalreVel.DataProvider;

namespace RalreVel
{
    public enum FormulaRenderType { Line, OHLC, Stick }

    public partial class FormulaChart
    {
        const int AxisWidth = 50;
        IDataProvider dataProvider;

        public FormulaChart(Control designer)
        {
            Canvas = new ChartCanvas(this, designer);
        }

        /// <summary>The whole chart, in the control's pixels.</summary>
        public Rectangle Rect;
        public ChartCanvas Canvas { get; private set; }
        public List<FormulaArea> Areas { get; } = new List<FormulaArea>();
        /// <summary>The visible window: bars StartBar to EndBar - 1.</summary>
        public int StartBar { get; set; }
        public int EndBar { get; set; }

        public FormulaArea MainArea
        {
            get { return Areas.Count > 0 ? Areas[0] : null; }
        }

        /// <summary>Binding data shows all its bars in a price area (MAIN) over a volume area (VOL).</summary>
        public IDataProvider DataProvider
        {
            get { return dataProvider; }
            set
            {
                dataProvider = value;
                Areas.Clear();
                StartBar = 0;
                EndBar = value == null ? 0 : value.Count;
                if (value == null)
                    return;
                Areas.Add(new FormulaArea(this, "MAIN", 3, new FormulaData("MAIN", value["CLOSE"], FormulaRenderType.OHLC)));
                Areas.Add(new FormulaArea(this, "VOL", 1, new FormulaData("VOL", value["VOLUME"], FormulaRenderType.Stick)));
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

        internal float ColumnWidth
        {
            get { return (Rect.Width - AxisWidth) / (float)Math.Max(1, EndBar - StartBar); }
        }

        /// <summary>X of the middle of a bar; a fractional index lies between bars.</summary>
        internal float IndexToX(double index)
        {
            return Rect.Left + (float)((index - StartBar + 0.5) * ColumnWidth);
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

        public FormulaHitInfo GetHitInfo(float x, float y)
        {
            int bar = (int)Math.Floor((x - Rect.Left) / ColumnWidth) + StartBar;
            return new FormulaHitInfo
            {
                CursorPos = Math.Max(0, Math.Min(bar, Dates.Length - 1)),
                Area = Areas.FirstOrDefault(a => a.Rect.Contains((int)x, (int)y))
            };
        }

        internal void Paint(Graphics g, Rectangle rect)
        {
            Rect = rect;
            double total = Areas.Sum(a => a.HeightPercent);
            int top = rect.Top;
            foreach (FormulaArea area in Areas)
            {
                int height = (int)(rect.Height * area.HeightPercent / total);
                area.Rect = new Rectangle(rect.Left, top, rect.Width - AxisWidth, height);
                top += height;
            }
            g.Clear(Color.White);
            foreach (FormulaArea area in Areas)
                area.Paint(g, StartBar, Math.Min(EndBar, dataProvider.Count));
        }
    }

    public partial class FormulaArea
    {
        static readonly Font LabelFont = new Font(FontFamily.GenericSansSerif, 8);

        public FormulaArea(FormulaChart chart, string name, double heightPercent, FormulaData data)
        {
            Canvas = chart.Canvas;
            Name = name;
            HeightPercent = heightPercent;
            AxisYs.Add(new FormulaAxisY(this));
            FormulaDataArray.Add(data);
        }

        /// <summary>The area's plot, in the control's pixels (the Y axis labels lie to its right).</summary>
        public Rectangle Rect;
        public ChartCanvas Canvas { get; private set; }
        public string Name { get; set; }
        /// <summary>Weight of the area's height against the other areas.</summary>
        public double HeightPercent { get; set; }
        public List<FormulaAxisY> AxisYs { get; } = new List<FormulaAxisY>();
        public FormulaDataArrayCollection FormulaDataArray { get; } = new FormulaDataArrayCollection();

        public FormulaAxisY AxisY
        {
            get { return AxisYs[0]; }
        }

        /// <summary>Scales the Y axis to the bars from..to-1 of its series, then paints frame, labels and series.</summary>
        internal void Paint(Graphics g, int from, int to)
        {
            IDataProvider dp = Canvas.Chart.DataProvider;
            double min = double.MaxValue, max = double.MinValue;
            foreach (FormulaData fd in FormulaDataArray)
            {
                bool bars = fd.RenderType == FormulaRenderType.OHLC;
                double[] low = bars ? dp["LOW"] : fd.Data, high = bars ? dp["HIGH"] : fd.Data;
                if (fd.RenderType == FormulaRenderType.Stick)
                    min = Math.Min(min, 0);
                for (int i = from; i < to; i++)
                {
                    if (!double.IsNaN(low[i])) min = Math.Min(min, low[i]);
                    if (!double.IsNaN(high[i])) max = Math.Max(max, high[i]);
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

            g.DrawRectangle(Pens.Gray, Rect);
            g.DrawString(Name, LabelFont, Brushes.Gray, Rect.Left + 2, Rect.Top + 2);
            for (int k = 1; k < 4; k++)
            {
                double value = AxisY.MinY + (AxisY.MaxY - AxisY.MinY) * k / 4;
                g.DrawString(value.ToString("0.##"), LabelFont, Brushes.Black, Rect.Right + 2, AxisY.CalcY(value) - 6);
            }
            foreach (FormulaData fd in FormulaDataArray)
                fd.Paint(g, this, from, to);
        }
    }

    public partial class FormulaAxisY
    {
        readonly FormulaArea area;

        internal FormulaAxisY(FormulaArea area)
        {
            this.area = area;
            MaxY = 1;
        }

        /// <summary>The values at the bottom and the top of the area.</summary>
        public double MinY { get; set; }
        public double MaxY { get; set; }

        public float CalcY(double value)
        {
            return area.Rect.Bottom - (float)((value - MinY) / (MaxY - MinY) * area.Rect.Height);
        }

        public double GetValueFromY(double y)
        {
            return MinY + (area.Rect.Bottom - y) / area.Rect.Height * (MaxY - MinY);
        }
    }

    /// <summary>A series of an area, one value a bar.</summary>
    public partial class FormulaData
    {
        public FormulaData(string name, double[] data, FormulaRenderType renderType)
        {
            Name = name;
            Data = data;
            RenderType = renderType;
        }

        public string Name { get; set; }
        public double[] Data { get; set; }
        public FormulaRenderType RenderType { get; set; }

        /// <summary>OHLC paints price bars from the provider's OPEN/HIGH/LOW/CLOSE; NaN bars are skipped.</summary>
        internal void Paint(Graphics g, FormulaArea area, int from, int to)
        {
            FormulaChart chart = area.Canvas.Chart;
            FormulaAxisY y = area.AxisY;
            double[] open = chart.DataProvider["OPEN"], high = chart.DataProvider["HIGH"], low = chart.DataProvider["LOW"];
            float tick = Math.Max(1, chart.ColumnWidth * 0.3f);
            PointF? last = null;
            for (int i = from; i < to && i < Data.Length; i++)
            {
                float x = chart.IndexToX(i);
                double v = Data[i];
                if (double.IsNaN(v) || (RenderType == FormulaRenderType.OHLC && (double.IsNaN(open[i]) || double.IsNaN(high[i]) || double.IsNaN(low[i]))))
                {
                    last = null;
                    continue;
                }
                if (RenderType == FormulaRenderType.OHLC)
                {
                    Pen pen = v >= open[i] ? Pens.Green : Pens.Red;
                    g.DrawLine(pen, x, y.CalcY(high[i]), x, y.CalcY(low[i]));
                    g.DrawLine(pen, x - tick, y.CalcY(open[i]), x, y.CalcY(open[i]));
                    g.DrawLine(pen, x, y.CalcY(v), x + tick, y.CalcY(v));
                }
                else if (RenderType == FormulaRenderType.Stick)
                    g.DrawLine(Pens.SteelBlue, x, y.CalcY(0), x, y.CalcY(v));
                else
                {
                    var p = new PointF(x, y.CalcY(v));
                    if (last != null)
                        g.DrawLine(Pens.Blue, last.Value, p);
                    last = p;
                }
            }
        }
    }

    public partial class FormulaDataArrayCollection : List<FormulaData> { }

    public partial class FormulaHitInfo
    {
        /// <summary>The bar under the point, kept within the data.</summary>
        public int CursorPos { get; set; }
        /// <summary>The area under the point, or null.</summary>
        public FormulaArea Area { get; set; }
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
