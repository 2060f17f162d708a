// Plain stand-in for the maker's chart engine (not in the project; no registry serves it): the series a
// formula computes. FormulaData holds one value a bar with its style; a number becomes a constant series,
// comparing a series with a number gives a 1/0 condition series. FormulaPackage holds the series of one
// formula, FormulaDataArrayCollection all series of an area (also found by name).
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Linq;

namespace RalreVel
{
    /// <summary>How a series is drawn. The fm_ names are the ones the chart control's menus use; a fill between
    /// a series and a level is FillRGN, which the chart control's parts also call FillArea and LCLHLine.</summary>
    public enum FormulaRenderType
    {
        Line, LineCurve, Stick, Area, Moneystick, OHLC, FillRGN, Ichimoku,
        fm_LINE = Line, fm_STICK = LineCurve, fm_HISTOGRAM = Stick, fm_AREA = Area, fm_SeriesProperties = FillRGN, FillArea = FillRGN, LCLHLine = FillRGN
    }

    /// <summary>User: a computed series (SeriesProperties names it for the chart control); System: a level line,
    /// which the chart control's parts also call Indicator and Formula.</summary>
    public enum FormulaType { User, System, PnF, SeriesProperties = User, Indicator = System, Formula = System }

    public enum FormulaDot { None, Line, Dot }

    public enum ValueTextMode { None, Always }

    public partial class FormulaData
    {
        static readonly Color[] Palette = { Color.Blue, Color.Red, Color.Green, Color.DarkOrange, Color.Purple, Color.Teal };

        public FormulaData(string name, double[] data, FormulaRenderType renderType)
        {
            Name = name;
            Data = data;
            RenderType = renderType;
            SameColor = true;
            LineWidth = 1;
            Alpha = 255;
            FormulaUpColor = FormulaDownColor = Color.Blue;
            SubData = new Dictionary<string, double[]>();
        }

        public string Name { get; set; }
        public double[] Data { get; set; }
        public FormulaRenderType RenderType { get; set; }
        public FormulaType FormulaType { get; set; }
        FormulaBase parentFormula;

        /// <summary>The formula the series belongs to; a level given to a formula gets a value at each of its bars.</summary>
        public FormulaBase ParentFormula
        {
            get { return parentFormula; }
            set
            {
                parentFormula = value;
                if (Data.Length == 1 && value != null && value.DOUBLEDATE.Length > 1)
                    Data = Enumerable.Repeat(Data[0], value.DOUBLEDATE.Length).ToArray();
            }
        }
        public Color FormulaUpColor { get; set; }
        public Color FormulaDownColor { get; set; }
        public bool SameColor { get; set; }
        public int LineWidth { get; set; }
        public DashStyle DashStyle { get; set; }
        public FormulaDot Dot { get; set; }
        public Brush AreaBrush { get; set; }
        public int Alpha { get; set; }
        public ValueTextMode ValueTextMode { get; set; }
        /// <summary>Extra columns: a fill's COND (1 where it fills) and PRICE2 (the other edge).</summary>
        public Dictionary<string, double[]> SubData { get; private set; }

        public int Length
        {
            get { return Data.Length; }
        }

        /// <summary>The value at a bar; a constant series has the same value at every bar.</summary>
        public double this[int index]
        {
            get { return Data.Length == 1 ? Data[0] : index < Data.Length ? Data[index] : double.NaN; }
        }

        /// <summary>An extra column (COND, PRICE2) as a series, or null.</summary>
        public FormulaData this[string name]
        {
            get
            {
                double[] d;
                return SubData.TryGetValue(name, out d) ? new FormulaData(name, d, RenderType) : null;
            }
        }

        internal void SetColor(int index)
        {
            FormulaUpColor = FormulaDownColor = Palette[index % Palette.Length];
        }

        public object Clone()
        {
            var copy = (FormulaData)MemberwiseClone();
            copy.Data = (double[])Data.Clone();
            copy.SubData = SubData.ToDictionary(p => p.Key, p => (double[])p.Value.Clone());
            return copy;
        }

        /// <summary>A level line: the number at every bar.</summary>
        public static implicit operator FormulaData(double value)
        {
            return new FormulaData(null, new[] { value }, FormulaRenderType.Line) { FormulaType = FormulaType.System };
        }

        public static FormulaData operator >(FormulaData a, double b)
        {
            return Compare(a, v => v > b);
        }

        public static FormulaData operator <(FormulaData a, double b)
        {
            return Compare(a, v => v < b);
        }

        static FormulaData Compare(FormulaData a, Func<double, bool> test)
        {
            double[] cond = a.Data.Select(v => double.IsNaN(v) ? double.NaN : test(v) ? 1 : 0).ToArray();
            return new FormulaData(null, cond, FormulaRenderType.Line) { ParentFormula = a.ParentFormula };
        }

        /// <summary>Brings both series to the longer length: a constant repeats, others gain NaN bars in front.</summary>
        public static void MakeSameLength(FormulaData a, FormulaData b)
        {
            int n = Math.Max(a.Length, b.Length);
            a.Data = Stretch(a.Data, n);
            b.Data = Stretch(b.Data, n);
        }

        static double[] Stretch(double[] data, int n)
        {
            if (data.Length == n)
                return data;
            if (data.Length == 1)
                return Enumerable.Repeat(data[0], n).ToArray();
            return Enumerable.Repeat(double.NaN, n - data.Length).Concat(data).ToArray();
        }
    }

    /// <summary>The series one formula computed.</summary>
    public partial class FormulaPackage : List<FormulaData>
    {
        public FormulaPackage() { }
        public FormulaPackage(IEnumerable<FormulaData> data) : base(data) { }
    }

    /// <summary>All series of an area in order; by name, the first series of that name or null.</summary>
    public partial class FormulaDataArrayCollection : FormulaPackage
    {
        public FormulaData this[string name]
        {
            get { return this.FirstOrDefault(d => d.Name == name); }
        }
    }
}
