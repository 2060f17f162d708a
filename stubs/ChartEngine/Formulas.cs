// Plain stand-in for the maker's chart engine (not in the project; no registry serves it): the formulas.
// A formula is made from its name as the chart control writes it ("RSI(14)", "MA(20)", "OverlayV!") and
// computes its series from the bound data. Only MAIN, VOL, OverlayV (volume on its own scale), MA, EMA, BB,
// AreaBB (BB filled between its bands), ENV, RSI, MACD and IchimokuKinkoHyo are computed; any other
// name gives one empty (all NaN) series of that name.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using RalreVel.DataProvider;

namespace RalreVel
{
    public enum FormulaParamType { Numeric, List }

    public partial class FormulaParam
    {
        public FormulaParam(string name, double defaultValue, double minValue, double maxValue)
        {
            Name = name;
            DefaultValue = defaultValue.ToString(CultureInfo.InvariantCulture);
            Value = DefaultValue;
            MinValue = minValue.ToString(CultureInfo.InvariantCulture);
            MaxValue = maxValue.ToString(CultureInfo.InvariantCulture);
        }

        public string Name { get; private set; }
        public string Value { get; set; }
        public string DefaultValue { get; private set; }
        public string MinValue { get; private set; }
        public string MaxValue { get; private set; }
        public FormulaParamType ParamType { get; set; }

        internal double Number
        {
            get
            {
                double d;
                return double.TryParse(Value, NumberStyles.Float, CultureInfo.InvariantCulture, out d) ? d : double.Parse(DefaultValue, CultureInfo.InvariantCulture);
            }
        }
    }

    /// <summary>A formula's parameters; as text, their values joined by commas ("20,2").</summary>
    public partial class ParamCollection : List<FormulaParam>
    {
        public override string ToString()
        {
            return string.Join(",", this.Select(p => p.Value));
        }
    }

    public static partial class FormulaHelper
    {
        /// <summary>Splits a parameter list at its commas, outside double quotes.</summary>
        public static string[] Split(string s)
        {
            var parts = new List<string>();
            if (string.IsNullOrEmpty(s))
                return parts.ToArray();
            bool quoted = false;
            int start = 0;
            for (int i = 0; i <= s.Length; i++)
            {
                if (i < s.Length && s[i] == '"')
                    quoted = !quoted;
                else if (i == s.Length || (s[i] == ',' && !quoted))
                {
                    parts.Add(s.Substring(start, i - start).Trim());
                    start = i + 1;
                }
            }
            return parts.ToArray();
        }
    }

    /// <summary>The formulas of an area; adding a name makes the formula of that name.</summary>
    public partial class FormulaCollection : List<FormulaBase>
    {
        public FormulaBase Add(string name)
        {
            FormulaBase formula = FormulaBase.GetFormulaByName(name);
            Add(formula);
            return formula;
        }
    }

    public partial class FormulaBase
    {
        /// <summary>Parameter names and defaults, and the series each computes from the data provider.</summary>
        static readonly Dictionary<string, Func<FormulaBase, IDataProvider, FormulaPackage>> Computers =
            new Dictionary<string, Func<FormulaBase, IDataProvider, FormulaPackage>>(StringComparer.OrdinalIgnoreCase)
            {
                { "MAIN", (f, dp) => f.Package(new FormulaData("M", dp["CLOSE"], FormulaRenderType.OHLC)) },
                { "VOL", (f, dp) => f.Package(new FormulaData("VOL", dp["VOLUME"], FormulaRenderType.Stick)) },
                { "MA", (f, dp) => f.Package(Series("MA", Sma(dp["CLOSE"], f.P(0)))) },
                { "EMA", (f, dp) => f.Package(Series("EMA", Ema(dp["CLOSE"], f.P(0)))) },
                { "OVERLAYV", (f, dp) => f.Package(new FormulaData("OVERLAYV", dp["VOLUME"], FormulaRenderType.Stick)) },
                { "BB", (f, dp) => f.Bollinger(dp["CLOSE"]) },
                { "AREABB", (f, dp) => f.Bollinger(dp["CLOSE"]) },
                { "RSI", (f, dp) => f.Package(Series("RSI", Rsi(dp["CLOSE"], f.P(0)))) },
                { "MACD", (f, dp) => f.Macd(dp["CLOSE"]) },
                { "ENV", (f, dp) => f.Envelope(dp["CLOSE"]) },
                { "IchimokuKinkoHyo", (f, dp) => f.Ichimoku(dp) },
            };

        static readonly Dictionary<string, FormulaParam[]> Defaults = new Dictionary<string, FormulaParam[]>(StringComparer.OrdinalIgnoreCase)
        {
            { "MA", new[] { new FormulaParam("N", 14, 1, 1000) } },
            { "EMA", new[] { new FormulaParam("N", 14, 1, 1000) } },
            { "BB", new[] { new FormulaParam("N", 20, 2, 1000), new FormulaParam("P", 2, 0.1, 10) } },
            { "AREABB", new[] { new FormulaParam("N", 20, 2, 1000), new FormulaParam("P", 2, 0.1, 10) } },
            { "RSI", new[] { new FormulaParam("N", 14, 2, 1000) } },
            { "MACD", new[] { new FormulaParam("LONG", 26, 2, 1000), new FormulaParam("SHORT", 12, 2, 1000), new FormulaParam("M", 9, 2, 1000) } },
            { "ENV", new[] { new FormulaParam("N", 14, 1, 1000), new FormulaParam("P", 6, 0.1, 100) } },
            { "IchimokuKinkoHyo", new[] { new FormulaParam("TENKAN", 9, 1, 1000), new FormulaParam("KIJUN", 26, 1, 1000), new FormulaParam("SENKOU", 52, 1, 1000) } },
        };

        /// <summary>A trailing "!" in the name: the series are drawn on their own scale ("OverlayV!").</summary>
        internal bool OwnScale { get; private set; }

        public FormulaBase()
        {
            Params = new ParamCollection();
            DOUBLEDATE = new double[0];
        }

        /// <summary>"RSI(14)" gives RSI with N = 14; a trailing "!" is kept in CreateName; "Period:=20" passes 20.</summary>
        public static FormulaBase GetFormulaByName(string text)
        {
            var f = new FormulaBase();
            text = (text ?? "").Trim();
            if (text.StartsWith("FML.", StringComparison.OrdinalIgnoreCase))
                text = text.Substring(4);
            f.OwnScale = text.EndsWith("!");
            text = text.TrimEnd('!');
            int open = text.IndexOf('(');
            f.Name = open < 0 ? text : text.Substring(0, open);
            string[] args = open < 0 ? new string[0] : FormulaHelper.Split(text.Substring(open + 1).TrimEnd(')'));
            FormulaParam[] defaults;
            if (Defaults.TryGetValue(f.Name, out defaults))
                foreach (FormulaParam p in defaults)
                    f.Params.Add(new FormulaParam(p.Name, double.Parse(p.DefaultValue, CultureInfo.InvariantCulture),
                        double.Parse(p.MinValue, CultureInfo.InvariantCulture), double.Parse(p.MaxValue, CultureInfo.InvariantCulture)));
            else
                for (int i = 0; i < args.Length; i++)
                    f.Params.Add(new FormulaParam("P" + (i + 1), 0, double.MinValue, double.MaxValue));
            for (int i = 0; i < args.Length && i < f.Params.Count; i++)
            {
                int named = args[i].IndexOf(":=", StringComparison.Ordinal);
                if (args[i].Length > 0)
                    f.Params[i].Value = (named < 0 ? args[i] : args[i].Substring(named + 2)).Trim();
            }
            return f;
        }

        public string Name { get; protected set; }
        public ParamCollection Params { get; private set; }
        /// <summary>The dates of the data last computed on.</summary>
        public double[] DOUBLEDATE { get; private set; }

        public virtual string FullName
        {
            get { return "FML." + Name; }
        }

        public string FormulaName
        {
            get { return Params.Count == 0 ? Name : Name + "(" + Params + ")"; }
        }

        public string DisplayName
        {
            get { return FormulaName; }
        }

        /// <summary>The text that makes this formula again.</summary>
        public string CreateName
        {
            get { return FormulaName + (OwnScale ? "!" : ""); }
        }

        double P(int index)
        {
            return Params[index].Number;
        }

        /// <summary>The formula's series on the provider's data.</summary>
        public virtual FormulaPackage Run(IDataProvider dp)
        {
            DOUBLEDATE = dp["DATE"];
            Func<FormulaBase, IDataProvider, FormulaPackage> compute;
            FormulaPackage package = Computers.TryGetValue(Name, out compute)
                ? compute(this, dp)
                : Package(Series(Name, Enumerable.Repeat(double.NaN, dp.Count).ToArray()));
            for (int i = 0; i < package.Count; i++)
            {
                package[i].ParentFormula = this;
                package[i].SetColor(i);
            }
            return package;
        }

        FormulaPackage Package(params FormulaData[] data)
        {
            return new FormulaPackage(data);
        }

        static FormulaData Series(string name, double[] data)
        {
            return new FormulaData(name, data, FormulaRenderType.Line);
        }

        FormulaPackage Bollinger(double[] close)
        {
            int n = (int)P(0);
            double[] mid = Sma(close, n), upper = new double[close.Length], lower = new double[close.Length];
            for (int i = 0; i < close.Length; i++)
            {
                double sd = i + 1 < n ? double.NaN : Math.Sqrt(Enumerable.Range(i - n + 1, n).Sum(k => (close[k] - mid[i]) * (close[k] - mid[i])) / n);
                upper[i] = mid[i] + P(1) * sd;
                lower[i] = mid[i] - P(1) * sd;
            }
            FormulaPackage package = Package(Series("UPPER", upper), Series("MID", mid), Series("LOWER", lower));
            if (Name.Equals("AREABB", StringComparison.OrdinalIgnoreCase))
                package.Add(new FormulaData(null, upper, FormulaRenderType.FillRGN) { SubData = { { "PRICE2", lower } } });
            return package;
        }

        /// <summary>The mean of the last N closes and the bands P percent over and under it.</summary>
        FormulaPackage Envelope(double[] close)
        {
            double[] mid = Sma(close, P(0));
            return Package(Series("UPPER", mid.Select(v => v * (1 + P(1) / 100)).ToArray()), Series("LOWER", mid.Select(v => v * (1 - P(1) / 100)).ToArray()));
        }

        /// <summary>Ichimoku: the midpoints of the last TENKAN and KIJUN bars' ranges, the spans (their mean, and the
        /// midpoint of the last SENKOU bars) KIJUN bars ahead, the close KIJUN bars back, and the cloud between the
        /// spans (a fill where span A is over B, one where it is under).</summary>
        FormulaPackage Ichimoku(IDataProvider dp)
        {
            double[] high = dp["HIGH"], low = dp["LOW"];
            int n = high.Length, ahead = (int)P(1);
            Func<int, double[]> mid = bars => Enumerable.Range(0, n).Select(i => i + 1 < bars ? double.NaN
                : (Enumerable.Range(i - bars + 1, bars).Max(k => high[k]) + Enumerable.Range(i - bars + 1, bars).Min(k => low[k])) / 2).ToArray();
            Func<double[], int, double[]> shift = (x, by) => Enumerable.Range(0, n).Select(i => i - by >= 0 && i - by < n ? x[i - by] : double.NaN).ToArray();
            double[] tenkan = mid((int)P(0)), kijun = mid(ahead);
            double[] a = shift(tenkan.Select((v, i) => (v + kijun[i]) / 2).ToArray(), ahead), b = shift(mid((int)P(2)), ahead);
            Func<bool, FormulaData> cloud = over => new FormulaData(null, a, FormulaRenderType.FillRGN)
            {
                SubData = { { "COND", a.Select((v, i) => (over ? v > b[i] : v < b[i]) ? 1.0 : 0).ToArray() }, { "PRICE2", b } }
            };
            return Package(Series("TenkanSen", tenkan), Series("KijunSen", kijun), Series("SenkouSpanA", a), Series("SenkouSpanB", b),
                Series("ChikouSpan", shift(dp["CLOSE"], -ahead)), cloud(true), cloud(false));
        }

        FormulaPackage Macd(double[] close)
        {
            double[] fast = Ema(close, P(1)), slow = Ema(close, P(0));
            double[] diff = fast.Select((v, i) => v - slow[i]).ToArray();
            double[] dea = Ema(diff, P(2));
            var macd = new FormulaData("MACD", diff.Select((v, i) => 2 * (v - dea[i])).ToArray(), FormulaRenderType.LineCurve);
            return Package(Series("DIFF", diff), Series("DEA", dea), macd);
        }

        /// <summary>Mean of the last n values; NaN before n values are there.</summary>
        static double[] Sma(double[] x, double n)
        {
            int k = (int)n;
            var r = new double[x.Length];
            double sum = 0;
            for (int i = 0; i < x.Length; i++)
            {
                sum += x[i] - (i >= k ? x[i - k] : 0);
                r[i] = i + 1 < k ? double.NaN : sum / k;
            }
            return r;
        }

        /// <summary>Exponential mean with weight 2/(n+1), started at the first value that is a number.</summary>
        static double[] Ema(double[] x, double n)
        {
            var r = new double[x.Length];
            double a = 2 / (n + 1), last = double.NaN;
            for (int i = 0; i < x.Length; i++)
                r[i] = last = double.IsNaN(x[i]) ? double.NaN : double.IsNaN(last) ? x[i] : last + a * (x[i] - last);
            return r;
        }

        /// <summary>Wilder's relative strength index over n bars.</summary>
        static double[] Rsi(double[] x, double n)
        {
            var r = Enumerable.Repeat(double.NaN, x.Length).ToArray();
            double up = 0, down = 0;
            for (int i = 1; i < x.Length; i++)
            {
                double change = x[i] - x[i - 1];
                if (double.IsNaN(change))
                    continue;
                double gain = Math.Max(change, 0), loss = Math.Max(-change, 0);
                up = i <= n ? up + gain / n : (up * (n - 1) + gain) / n;
                down = i <= n ? down + loss / n : (down * (n - 1) + loss) / n;
                if (i >= n)
                    r[i] = up + down == 0 ? 50 : 100 * up / (up + down);
            }
            return r;
        }

        /// <summary>A fill between the series and the level where cond is 1.</summary>
        public FormulaData FILLRGN(FormulaData cond, FormulaData data, double level)
        {
            var fill = new FormulaData(null, (double[])data.Data.Clone(), FormulaRenderType.FillRGN) { ParentFormula = this };
            fill.SubData["COND"] = Enumerable.Range(0, data.Length).Select(i => cond[i]).ToArray();
            fill.SubData["PRICE2"] = Enumerable.Repeat(level, data.Length).ToArray();
            return fill;
        }

        /// <summary>The series at the bars of like: gaps take the value before them, bars where like is NaN are NaN.</summary>
        public static FormulaData FILLNAN(FormulaData data, FormulaData like)
        {
            var filled = (FormulaData)data.Clone();
            filled.Data = new double[like.Length];
            double last = double.NaN;
            for (int i = 0; i < like.Length; i++)
            {
                if (!double.IsNaN(data[i]))
                    last = data[i];
                filled.Data[i] = double.IsNaN(like[i]) ? double.NaN : last;
            }
            return filled;
        }

        /// <summary>The values placed at the chart's bars by their dates; bars with no such date are NaN.</summary>
        public FormulaData AdjustDateTime(double[] dates, double[] values)
        {
            var byDate = new Dictionary<double, double>();
            for (int i = 0; i < dates.Length && i < values.Length; i++)
                byDate[dates[i]] = values[i];
            double v;
            return Series(null, DOUBLEDATE.Select(d => byDate.TryGetValue(d, out v) ? v : double.NaN).ToArray());
        }
    }
}

namespace FML.NATIVE
{
    /// <summary>The formula a series made by the chart control itself (a comparison line) belongs to.</summary>
    public partial class CustomFormula : RalreVel.FormulaBase
    {
        public CustomFormula(string name)
        {
            Name = name;
        }

        public override string FullName
        {
            get { return "FML.NATIVE.CustomFormula"; }
        }
    }
}
