// Plain stand-in for the maker's chart engine (not in the project; no registry serves it): the data a chart
// is bound to. IDataProvider hands out a column (OPEN, HIGH, LOW, CLOSE, VOLUME, DATE as OLE dates) by name;
// CommonDataProvider holds the columns loaded with LoadBinary in the order 004 passes them.
using System;
using System.Collections.Generic;

namespace RalreVel.DataProvider
{
    public interface IDataProvider
    {
        /// <summary>The column of that name (any case); an unknown name gives an empty column.</summary>
        double[] this[string name] { get; }
        /// <summary>Number of bars.</summary>
        int Count { get; }
    }

    public partial class CommonDataProvider : IDataProvider
    {
        static readonly string[] BinaryColumns = { "OPEN", "HIGH", "LOW", "CLOSE", "VOLUME", "DATE", "ADJCLOSE" };
        readonly Dictionary<string, double[]> columns = new Dictionary<string, double[]>(StringComparer.OrdinalIgnoreCase);

        public CommonDataProvider(object owner) { }

        /// <summary>Columns in the order open, high, low, close, volume, date, adjusted close.</summary>
        public void LoadBinary(double[][] data)
        {
            for (int i = 0; i < data.Length && i < BinaryColumns.Length; i++)
                columns[BinaryColumns[i]] = data[i];
        }

        public double[] this[string name]
        {
            get
            {
                double[] column;
                return columns.TryGetValue(name, out column) ? column : new double[0];
            }
        }

        public int Count
        {
            get { return this["DATE"].Length; }
        }
    }
}
