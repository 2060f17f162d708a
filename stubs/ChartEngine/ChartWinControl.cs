// Plain stand-in for the maker's chart engine (not in the project; no registry serves it): the chart control.
// A WinForms Control holding one FormulaChart. BindData takes the symbol's data from the DataManager, lays
// the areas out from DefaultFormulas and AreaPercent, computes the formulas and raises BeforeApplySkin,
// AfterApplySkin and AfterBindData; StartTime/EndTime, ScaleChart and MoveChartXBars set the visible window
// and raise ViewChanged. A paint draws the chart, the drawings of the first ObjectManager made for it, the
// cross cursor, then raises NativePaint. A click selects the area and series under it; a splitter between
// two areas can be dragged; in the Rectangle zoom mode a drag across bars shows those bars. Settings the
// engine only shows (statistics, top line, labels) are held, and so is the path PluginManager is given for
// the maker's plug-in, which there is not.
using System;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;
using RalreVel.DataProvider;
using RalreVel.TickerDrawing;

namespace RalreVel
{
    public enum StockRenderType { BarChart, CandleStick, CloseLine, OHLCline, OHLC, HLC, Line, Candle, SingleLine }
    public enum StickRenderType { GDI, GDIPlus, LastDraw, Line, Simple, Thick, Traditional }
    public enum LatestValueType { None, Text, Close }
    public enum ShowLineMode { False, True }
    public enum ZoomCenterPosition { LastVisible, Center }
    public enum ChartDragMode { None, Zoom }
    public enum ScaleType { Normal, Log, Percent }
}

namespace RalreVel.TickerForm
{
    public enum MouseAction { None, DragChart }
    public enum MouseZoomMode { None, Rectangle, CenterPosition }
    public enum MouseWheelMode { None, Zoom }

    public partial class BindDataEventArgs : EventArgs { }

    public partial class ChartWinControl : Control
    {
        public delegate void NativePaintEventHandler(object sender, NativePaintArgs e);
        public delegate void ViewChangedEventHandler(object sender, ViewChangedArgs e);
        public delegate void AfterApplySkinEventHandler(object sender, EventArgs e);
        public delegate void BeforeApplySkinEventHandler(object sender, FormulaSkin fs);
        public delegate void AfterBindDataEventHandler(object sender, BindDataEventArgs e);

        public event NativePaintEventHandler NativePaint;
        public event ViewChangedEventHandler ViewChanged;
        public event AfterApplySkinEventHandler AfterApplySkin;
        public event BeforeApplySkinEventHandler BeforeApplySkin;
        public event AfterBindDataEventHandler AfterBindData;

        string defaultFormulas, areaPercent;
        DateTime startTime, endTime;
        ViewChangedArgs lastView;
        Point? mouse, zoomFrom;
        int splitter = -1;

        public ChartWinControl()
        {
            Chart = new FormulaChart(this);
            StockBars = 150;
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.UserPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw, true);
        }

        public FormulaChart Chart { get; private set; }

        /// <summary>The first ObjectManager made for this control: its drawings are painted and made by mouse.</summary>
        internal ObjectManager ObjectManager { get; set; }

        DataManagerBase dataManager;

        /// <summary>Where BindData takes the symbol's data; a new one given to a bound chart is bound at once.</summary>
        public DataManagerBase DataManager
        {
            get { return dataManager; }
            set
            {
                dataManager = value;
                if (Chart.DataProvider != null)
                    BindData();
            }
        }

        public string Symbol { get; set; }
        /// <summary>How many bars a data manager is asked for.</summary>
        public int StockBars { get; set; }
        public DataCycle CurrentDataCycle { get; set; }
        public StockRenderType StockRenderType { get; set; }
        public StickRenderType StickRenderType { get; set; }
        public bool ShowCrossCursor { get; set; }
        public bool Designing { get; set; }
        public MouseZoomMode MouseZoomMode { get; set; }
        public MouseWheelMode MouseWheelMode { get; set; }
        public Color MouseZoomBackColor { get; set; }
        public ChartDragMode ChartDragMode { get; set; }
        public MouseAction SelectFormulaMouseMode { get; set; }
        public ZoomCenterPosition ZoomPosition { get; set; }
        public LatestValueType LatestValueType { get; set; }
        public ScaleType ScaleType { get; set; }
        public ShowLineMode ShowHorizontalGrid { get; set; }
        public ExchangeIntraday IntradayInfo { get; set; }
        public string FavoriteFormulas { get; set; }
        public string PriceLabelFormat { get; set; }
        public double MaxPrice { get; set; }
        public double MinPrice { get; set; }
        public int AfterBars { get; set; }
        public int MaxColumnWidth { get; set; }
        public bool FixedTime { get; set; }
        public bool ResetYAfterXChanged { get; set; }
        public bool NativeContextMenu { get; set; }
        public bool ShowStatistic { get; set; }
        public bool ShowTopLine { get; set; }
        public bool ShowCursorLabel { get; set; }

        /// <summary>One entry an area (";"), its formulas joined by "#"; setting it makes the areas anew.</summary>
        public string DefaultFormulas
        {
            get { return Chart.Areas.Count == 0 ? defaultFormulas : string.Join(";", Chart.Areas.Select(a => string.Join("#", a.Formulas.Select(f => f.CreateName)))); }
            set
            {
                defaultFormulas = value;
                Chart.Areas.Clear();
                foreach (string area in (value ?? "").Split(';').Where(s => s.Length > 0))
                {
                    string[] formulas = area.Split('#');
                    FormulaArea a = Chart.AddArea(formulas[0]);
                    foreach (string f in formulas.Skip(1))
                        a.Formulas.Add(f);
                }
                AreaPercent = areaPercent;
            }
        }

        /// <summary>The areas' height weights joined by ";" ("3;1"); an area with no weight given gets 1.</summary>
        public string AreaPercent
        {
            get { return Chart.Areas.Count == 0 ? areaPercent : string.Join(";", Chart.Areas.Select(a => a.HeightPercent.ToString("0.####", CultureInfo.InvariantCulture))); }
            set
            {
                areaPercent = value;
                string[] parts = (value ?? "").Split(';');
                for (int i = 0; i < Chart.Areas.Count; i++)
                {
                    double weight;
                    Chart.Areas[i].HeightPercent = i < parts.Length && double.TryParse(parts[i], NumberStyles.Float, CultureInfo.InvariantCulture, out weight) ? weight : 1;
                }
                Invalidate();
            }
        }

        /// <summary>The first bar shown is the first at or after StartTime.</summary>
        public DateTime StartTime
        {
            get { return startTime; }
            set
            {
                startTime = value;
                ApplyTimeWindow();
            }
        }

        /// <summary>The last bar shown is the last at or before EndTime.</summary>
        public DateTime EndTime
        {
            get { return endTime; }
            set
            {
                endTime = value;
                ApplyTimeWindow();
            }
        }

        /// <summary>Binds the symbol's data from the DataManager (or the chart's own data) and raises the skin and bind events.</summary>
        public void BindData()
        {
            IDataProvider dp = DataManager != null ? DataManager.GetData(Symbol, StockBars) : Chart.DataProvider;
            if (dp == null)
                return;
            if (CurrentDataCycle != null)
                dp.DataCycle = CurrentDataCycle;
            Chart.DataProvider = dp;
            Chart.Layout(ClientRectangle);
            ApplyTimeWindow();
            var skin = new FormulaSkin();
            if (BeforeApplySkin != null)
                BeforeApplySkin(this, skin);
            foreach (FormulaAxisY axis in Chart.Areas.SelectMany(a => a.AxisYs).Where(a => skin.AxisY.Format != null))
                axis.Format = skin.AxisY.Format;
            if (AfterApplySkin != null)
                AfterApplySkin(this, EventArgs.Empty);
            if (AfterBindData != null)
                AfterBindData(this, new BindDataEventArgs());
            Invalidate();
        }

        void ApplyTimeWindow()
        {
            IDataProvider dp = Chart.DataProvider;
            if (dp == null)
                return;
            double[] dates = dp["DATE"];
            int start = Array.FindIndex(dates, d => d >= startTime.ToOADate());
            int end = Array.FindLastIndex(dates, d => d <= endTime.ToOADate()) + 1;
            if (endTime == DateTime.MinValue || end <= 0)
                end = dates.Length;
            SetView(start < 0 ? 0 : start, end);
        }

        /// <summary>Shows bars start to end - 1 (kept within the data) and raises ViewChanged when that changes.</summary>
        void SetView(int start, int end)
        {
            int n = Chart.GetTotalBars();
            end = Math.Max(Math.Min(end, n), Math.Min(1, n));
            start = Math.Max(0, Math.Min(start, end - 1));
            Chart.StartBar = start;
            Chart.EndBar = end;
            Chart.FitAxes();
            var view = new ViewChangedArgs { FirstBar = 0, LastBar = n - 1, StartBar = start, EndBar = end - 1 };
            if (lastView != null && lastView.FirstBar == view.FirstBar && lastView.LastBar == view.LastBar && lastView.StartBar == start && lastView.EndBar == view.EndBar)
                return;
            lastView = view;
            Invalidate();
            if (ViewChanged != null)
                ViewChanged(this, view);
        }

        /// <summary>Keeps the window's dates, so binding again shows the same bars.</summary>
        void KeepView(int start, int end)
        {
            SetView(start, end);
            if (Chart.GetTotalBars() == 0)
                return;
            startTime = Chart.StartTime;
            endTime = Chart.EndTime;
        }

        /// <summary>Shows a fraction fewer bars (more for a negative fraction), keeping the last one shown.</summary>
        public void ScaleChart(double fraction)
        {
            int shown = Chart.EndBar - Chart.StartBar;
            int wanted = Math.Max(2, (int)Math.Round(shown * (1 - fraction)));
            if (wanted == shown)
                wanted += fraction > 0 ? -1 : 1;
            int end = Math.Max(Chart.EndBar, Math.Min(wanted, Chart.GetTotalBars()));
            KeepView(end - wanted, end);
        }

        /// <summary>Moves the window by bars (positive: later bars).</summary>
        public void MoveChartXBars(int bars)
        {
            int shown = Chart.EndBar - Chart.StartBar, n = Chart.GetTotalBars();
            int start = Math.Max(0, Math.Min(Chart.StartBar + bars, n - shown));
            KeepView(start, start + shown);
        }

        /// <summary>The Y axes fit the visible bars whenever the view changes and at every paint; this too.</summary>
        public void AutoScaleAxisY()
        {
            Chart.FitAxes();
            Invalidate();
        }

        public void AutoAdjustYAxis()
        {
            Invalidate();
        }

        public void NeedRedraw()
        {
            Invalidate();
        }

        public void NeedRedraw(Rectangle rect)
        {
            Invalidate(rect);
        }

        public void NeedRedraw(FormulaArea area)
        {
            Invalidate();
        }

        /// <summary>Computes the formulas again (binding the data anew, with the skin and bind events) and repaints.</summary>
        public void NeedRefresh()
        {
            if (Chart.DataProvider != null)
                BindData();
            Invalidate();
        }

        /// <summary>The chart as painted now.</summary>
        public Bitmap GetBitmap(bool extra, bool drawings)
        {
            var bitmap = new Bitmap(Math.Max(1, Width), Math.Max(1, Height));
            using (Graphics g = Graphics.FromImage(bitmap))
                PaintAll(g, drawings);
            return bitmap;
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            PaintAll(e.Graphics, true);
        }

        void PaintAll(Graphics g, bool drawings)
        {
            Chart.Paint(g, ClientRectangle);
            if (Chart.GetTotalBars() > 0 && drawings && ObjectManager != null)
                ObjectManager.Paint(g);
            if (zoomFrom != null && mouse != null)
                using (var zoom = new SolidBrush(MouseZoomBackColor))
                    g.FillRectangle(zoom, Math.Min(zoomFrom.Value.X, mouse.Value.X), 0, Math.Abs(mouse.Value.X - zoomFrom.Value.X), Height);
            if (ShowCrossCursor && mouse != null)
            {
                g.DrawLine(Chart.CursorPen, mouse.Value.X, 0, mouse.Value.X, Height);
                g.DrawLine(Chart.CursorPen, 0, mouse.Value.Y, Width, mouse.Value.Y);
            }
            if (NativePaint != null)
                NativePaint(this, new NativePaintArgs(g));
        }

        protected override void OnSizeChanged(EventArgs e)
        {
            Chart.Layout(ClientRectangle);
            base.OnSizeChanged(e);
        }

        /// <summary>Selects the area and series under the pointer, or starts dragging the splitter under it.</summary>
        protected override void OnMouseDown(MouseEventArgs e)
        {
            FormulaHitInfo hit = Chart.GetHitInfo(e.X, e.Y);
            if (hit.Area != null)
            {
                Chart.SelectedArea = hit.Area;
                hit.Area.SelectedData = hit.Data;
                hit.Area.SelectedFormula = hit.Formula;
                Invalidate();
            }
            splitter = hit.HitType == FormulaHitType.SplitterLine && e.Button == MouseButtons.Left ? Chart.Areas.IndexOf(hit.Area) : -1;
            zoomFrom = MouseZoomMode == MouseZoomMode.Rectangle && e.Button == MouseButtons.Left ? e.Location : (Point?)null;
            base.OnMouseDown(e);
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            Chart.CursorPos = Chart.GetHitInfo(e.X, e.Y).CursorPos;
            mouse = e.Location;
            if (splitter >= 0 && splitter + 1 < Chart.Areas.Count)
            {
                FormulaArea above = Chart.Areas[splitter], below = Chart.Areas[splitter + 1];
                int top = above.Rect.Top, bottom = below.Rect.Bottom, y = Math.Max(top + 10, Math.Min(e.Y, bottom - 10));
                double sum = above.HeightPercent + below.HeightPercent;
                above.HeightPercent = sum * (y - top) / Math.Max(1, bottom - top);
                below.HeightPercent = sum - above.HeightPercent;
            }
            if (ShowCrossCursor || splitter >= 0 || zoomFrom != null)
                Invalidate();
            base.OnMouseMove(e);
        }

        /// <summary>Ends a splitter drag, or a zoom rectangle: the bars across it are shown.</summary>
        protected override void OnMouseUp(MouseEventArgs e)
        {
            splitter = -1;
            if (zoomFrom != null)
            {
                int a = Chart.GetHitInfo(zoomFrom.Value.X, e.Y).CursorPos, b = Chart.GetHitInfo(e.X, e.Y).CursorPos;
                if (a != b)
                    KeepView(Math.Min(a, b), Math.Max(a, b) + 1);
                zoomFrom = null;
                Invalidate();
            }
            base.OnMouseUp(e);
        }
    }
}

namespace RalreVel
{
    /// <summary>Where the maker's chart plug-in would be loaded from; there is none, so the path is held.</summary>
    public static partial class PluginManager
    {
        public static string AssemblyPath { get; private set; }

        public static void SetAssembly(string path)
        {
            AssemblyPath = path;
        }
    }
}
