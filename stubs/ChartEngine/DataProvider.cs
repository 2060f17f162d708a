// Plain stand-in for the maker's chart engine (not in the project; no registry serves it): the data a chart
// is bound to. IDataProvider hands out a column (OPEN, HIGH, LOW, CLOSE, VOLUME, DATE as OLE dates) by name;
// CommonDataProvider holds the columns loaded with LoadBinary in the order ChartControl passes them. A data manager
// gives the provider of a symbol: MemoryDataManager the ones merged into it (else its inner manager's),
// RandomDataManager a random walk of daily bars. DataCycle names the bar length the chart is set to: for a
// week, month, quarter or year the provider hands out the bound (daily) rows grouped one bar a calendar period;
// shorter cycles are shown as they come, one bar a row.
using System;
using System.Collections.Generic;

namespace RalreVel
{
    public enum DataCycleBase { Tick, Minute, Hour, Daily, Weekly, Monthly, Quarterly, Yearly }

    public partial class DataCycle
    {
        public DataCycle(DataCycleBase cycleBase, int repeat)
        {
            CycleBase = cycleBase;
            Repeat = repeat;
        }

        public DataCycleBase CycleBase { get; private set; }
        public int Repeat { get; private set; }

        public static DataCycle Tick { get { return new DataCycle(DataCycleBase.Tick, 1); } }
        public static DataCycle Minute { get { return new DataCycle(DataCycleBase.Minute, 1); } }
        public static DataCycle Hour { get { return new DataCycle(DataCycleBase.Hour, 1); } }
        public static DataCycle Day { get { return new DataCycle(DataCycleBase.Daily, 1); } }
        public static DataCycle Week { get { return new DataCycle(DataCycleBase.Weekly, 1); } }
        public static DataCycle Month { get { return new DataCycle(DataCycleBase.Monthly, 1); } }
        public static DataCycle Quarter { get { return new DataCycle(DataCycleBase.Quarterly, 1); } }
        public static DataCycle Year { get { return new DataCycle(DataCycleBase.Yearly, 1); } }

        /// <summary>"Minute5" is five minutes; "Day" one day.</summary>
        public static DataCycle Parse(string text)
        {
            string name = text.TrimEnd("0123456789".ToCharArray());
            int repeat = name.Length < text.Length ? int.Parse(text.Substring(name.Length)) : 1;
            var cycle = (DataCycle)typeof(DataCycle).GetProperty(name).GetValue(null, null);
            return new DataCycle(cycle.CycleBase, repeat);
        }
    }

    /// <summary>Trading hours of an exchange; held for the designer.</summary>
    public partial class ExchangeIntraday
    {
        public TimePeriod[] TimePeriods { get; set; }
        public double TimeZone { get; set; }
    }

    public partial class TimePeriod { }
}

namespace RalreVel.DataProvider
{
    public interface IDataProvider
    {
        /// <summary>The column of that name (any case); an unknown name gives an empty column.</summary>
        double[] this[string name] { get; }
        /// <summary>Number of bars.</summary>
        int Count { get; }
        DataCycle DataCycle { get; set; }
    }

    public partial class CommonDataProvider : IDataProvider
    {
        static readonly string[] BinaryColumns = { "OPEN", "HIGH", "LOW", "CLOSE", "VOLUME", "DATE", "ADJCLOSE" };
        readonly Dictionary<string, double[]> columns = new Dictionary<string, double[]>(StringComparer.OrdinalIgnoreCase);
        readonly Dictionary<string, string> strings = new Dictionary<string, string>();

        public CommonDataProvider(object owner) { }

        /// <summary>A provider with no bars.</summary>
        public static CommonDataProvider Empty
        {
            get { return new CommonDataProvider(null); }
        }

        public DataCycle DataCycle { get; set; }

        /// <summary>Columns in the order open, high, low, close, volume, date, adjusted close.</summary>
        public void LoadBinary(double[][] data)
        {
            for (int i = 0; i < data.Length && i < BinaryColumns.Length; i++)
                columns[BinaryColumns[i]] = data[i];
        }

        public void SetStringData(string name, string value)
        {
            strings[name] = value;
        }

        public double[] this[string name]
        {
            get
            {
                double[] column;
                return columns.TryGetValue(name, out column) ? Grouped(name.ToUpperInvariant(), column) : new double[0];
            }
        }

        /// <summary>For a week (from Sunday), month, quarter or year cycle, one bar a calendar period of the rows:
        /// open of the first, highest high, lowest low, summed volume, the last row's close, date and others.</summary>
        double[] Grouped(string name, double[] column)
        {
            double[] dates;
            if (DataCycle == null || DataCycle.CycleBase < DataCycleBase.Weekly || !columns.TryGetValue("DATE", out dates))
                return column;
            var bars = new List<double>();
            long last = long.MinValue;
            for (int i = 0; i < dates.Length && i < column.Length; i++)
            {
                DateTime d = DateTime.FromOADate(dates[i]);
                long key = DataCycle.CycleBase == DataCycleBase.Weekly ? d.Date.AddDays(-(int)d.DayOfWeek).Ticks
                    : DataCycle.CycleBase == DataCycleBase.Monthly ? d.Year * 12 + d.Month
                    : DataCycle.CycleBase == DataCycleBase.Quarterly ? d.Year * 4 + (d.Month - 1) / 3 : d.Year;
                double v = column[i];
                if (key != last)
                    bars.Add(v);
                else if (name == "HIGH")
                    bars[bars.Count - 1] = Math.Max(bars[bars.Count - 1], v);
                else if (name == "LOW")
                    bars[bars.Count - 1] = Math.Min(bars[bars.Count - 1], v);
                else if (name == "VOLUME")
                    bars[bars.Count - 1] += v;
                else if (name != "OPEN")
                    bars[bars.Count - 1] = v;
                last = key;
            }
            return bars.ToArray();
        }

        public int Count
        {
            get { return this["DATE"].Length; }
        }
    }

    public partial class DataManagerBase
    {
        /// <summary>The bars of a symbol; count is how many the chart asks for.</summary>
        public virtual IDataProvider GetData(string code, int count)
        {
            return CommonDataProvider.Empty;
        }
    }

    public partial class MemoryDataManager : DataManagerBase
    {
        readonly DataManagerBase inner;
        readonly Dictionary<string, IDataProvider> merged = new Dictionary<string, IDataProvider>();

        public MemoryDataManager(DataManagerBase inner)
        {
            this.inner = inner;
        }

        public void MergeNewCommonDataProvider(string code, CommonDataProvider provider)
        {
            merged[code ?? ""] = provider;
        }

        public override IDataProvider GetData(string code, int count)
        {
            IDataProvider provider;
            return merged.TryGetValue(code ?? "", out provider) ? provider : inner.GetData(code, count);
        }
    }

    /// <summary>A random walk of daily bars ending today, the same for the same symbol and count.</summary>
    public partial class RandomDataManager : DataManagerBase
    {
        public override IDataProvider GetData(string code, int count)
        {
            var random = new Random((code ?? "").GetHashCode() ^ count);
            double[] o = new double[count], h = new double[count], l = new double[count], c = new double[count], v = new double[count], d = new double[count];
            double close = 50;
            for (int i = 0; i < count; i++)
            {
                o[i] = close;
                close = Math.Max(1, close + random.NextDouble() * 4 - 2);
                c[i] = close;
                h[i] = Math.Max(o[i], c[i]) + random.NextDouble();
                l[i] = Math.Min(o[i], c[i]) - random.NextDouble();
                v[i] = random.Next(1000, 10000);
                d[i] = DateTime.Today.AddDays(i - count + 1).ToOADate();
            }
            var provider = new CommonDataProvider(this);
            provider.LoadBinary(new[] { o, h, l, c, v, d, c });
            return provider;
        }
    }

    /// <summary>One live bar of a symbol.</summary>
    public partial class DataPacket
    {
        public DataPacket(string symbol, double date, double open, double high, double low, double close, double volume, double amount)
        {
            Symbol = symbol;
            DoubleDate = date;
            Open = open;
            High = high;
            Low = low;
            Close = close;
            Volume = volume;
        }

        public string Symbol { get; private set; }
        public double DoubleDate { get; private set; }
        public double Open { get; private set; }
        public double High { get; private set; }
        public double Low { get; private set; }
        public double Close { get; private set; }
        public double Volume { get; private set; }
    }
}
