/*
 * Holds the settings for a three-point Fibonacci or percentage projection and, when drawn,
 * replaces itself in Manager.Objects with a concrete TickerFibonacciLineProjectionBase subtype.
 * RegObject offers two entries whose Init methods set fibonnaciType and allocate three control
 * points. Convert copies the ratios, pens, flags, control points and area to the new object and
 * inserts it at this object's index. GetPrice and GetCurrentCase compute level prices and line
 * direction. The object itself paints nothing, never reports a hit and gives an empty bounding
 * rectangle.
 */
using System;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using System.Drawing.Drawing2D;
using RalreVel.TickerDrawing;
using System.CodeDom.Compiler;
using System.Xml.Serialization;
namespace RalreVel.TickerDrawing
{
    [Serializable()]
    public class TickerFibonacciLineProjectionObject : BaseObject
    {
        #region Object

        public override int ControlPointNum
        {
            get { return 3; }
        }
        public override int InitNum
        {
            get { return 3; }
        }
        public bool Levels { get; set; }
        public bool Price { get; set; }

        public int Transparet
        {
            get; set;
        }

        bool ExtendLines
        {
            get; set;
        }

        public FontMapper ObjectFont { get; set; }
        float[] split;
        public float[] Split
        {
            get { return split; }
            set { split = value; }
        }
        public int currentCase = 0;
        private PenMapper[] pens;
        public PenMapper[] Pens
        {
            get { return pens; }
            set { pens = value; }
        }

        public PenMapper[] ClonedPens
        {
            get
            {
                if (pens == null)
                    return null;
                PenMapper[] mapper = new PenMapper[pens.Length];
                for (int i = 0; i < pens.Length; i++)
                {
                    mapper[i] = new PenMapper(pens[i].Color, pens[i].Width);
                    mapper[i].DashStyle = pens[i].DashStyle;
                }
                return mapper;
            }
        }
        public PenMapper TrendPen { get; set; }

        /// <summary>
        /// Convert recognises only "FibonacciP" and "PercentP", which the Init methods set, so one
        /// of those methods must run before the first Draw.
        /// </summary>
        internal string fibonnaciType = "Fibonacci";
        public string FibonnaciType
        {
            get { return fibonnaciType; }
        }

        public TickerFibonacciLineProjectionObject()
        {
            this.TrendPen = new PenMapper(Color.FromArgb(100, 100, 100), 1);
            this.TrendPen.DashStyle = DashStyle.Dash;
            ObjectFont = new FontMapper("Arial", 9);
            ObjectFont.TextBrush = new BrushMapper(Color.Red);
            // Transparency starts at 0 here, where the two-point line starts at 30. Convert copies
            // TrendPen, Transparet, Price and Levels, but not the font or ExtendLines.
            Transparet = 0;
            ExtendLines = false;
            Levels = true;
            Price = true;
        }


        #region Serialization and Defaults
        public void UpdateDefaults()
        {            
        }
        public static void SaveDefaults(Stream stream)
        {
        }
        public static void LoadDefaults(string file)
        {
        }
        public static void LoadDefaults(Stream stream)
        {
        }
        public static void SetDefault(string values)
        {
        }
        #endregion
        #region Public Methods
        /// <summary>
        /// Only one InitPoint is given, while ControlPoints is sized for the three points the
        /// projection uses.
        /// </summary>
        public void InitFibonacciP()
        {
            fibonnaciType = "FibonacciP";

            InitPoints = new PointF[1] { new PointF(1, 1)};
            ControlPoints = new ObjectPoint[3];
        }
        public void InitPercentP()
        {
            InitPoints = new PointF[1] { new PointF(1, 1) };
            ControlPoints = new ObjectPoint[3];
            fibonnaciType = "PercentP";
        }
        #endregion


        #endregion

        #region Core Overrides
        public bool HasDefaults
        {
            get { return false; }
        }
        public override bool InObject(int X, int Y)
        {
            return false;
        }
        public override RectangleF GetMaxRect()
        {
            return RectangleF.Empty;
        }

        double GetPrice(int LineIndex, float[] xsplit)
        {
            // The level price is the third point's Y minus the absolute height between the first
            // two points, times the ratio. With Y values 100, 80 and 90 and ratio 0.618, the
            // result is 90 - 20 * 0.618 = 77.64. LineIndex must index into xsplit, and all three
            // control points must be set.
            return ControlPoints[2].Y - Math.Abs(ControlPoints[0].Y - ControlPoints[1].Y) * xsplit[LineIndex];
            
        }
        /// <summary>
        /// Get line drawing direction
        /// </summary>
        /// <param name="p1"></param>
        /// <param name="p2"></param>
        /// <returns></returns>
        public int GetCurrentCase(PointF p1, PointF p2)
        {
            // When p2 has the smaller Y, the result is 1 if p2 is to the right and 2 otherwise.
            // When it does not, the result is 3 to the right and 4 otherwise. Equal Y falls into
            // the 3/4 pair, and equal X into the 2/4 pair.
            if (p2.Y < p1.Y)
                if (p2.X > p1.X)
                    return 1;
                else
                    return 2;
            else
                if (p2.X > p1.X)
                    return 3;
                else
                    return 4;
        }
        public void FixControlPoints()
        {
                
        }

        void Convert()
        {
            TickerFibonacciLineProjectionBase fib = null;
            if (fibonnaciType == "FibonacciP")
                fib = new TickerFibonacciProjectionObject();
            if (fibonnaciType == "PercentP")
                fib = new TickerPercentProjectionObject();
            // InitFibo supplies the new object's default ratios and pens. The null-coalescing
            // copies keep those defaults when this object has none of its own.
            fib.InitFibo();
            fib.Split = split ?? fib.Split;
            fib.Pens = pens ?? fib.Pens;
            fib.LinePen = TrendPen;
            fib.Transparet = Transparet;
            fib.Price = Price;
            fib.Levels = Levels;
            // The ControlPoints array itself is handed over, so both objects refer to one array.
            fib.ControlPoints = ControlPoints; fib.Area = Area; fib.AreaName = AreaName;
            // Reinserting at the same index keeps the replacement in this object's place in the
            // drawing order.
            int index = Manager.Objects.IndexOf(this);
            Manager.Objects.Remove(this);
            Manager.Objects.Insert(index, fib);

        }

        /// <summary>
        /// Draw object on Graphic 
        /// </summary>
        /// <param name="g"></param>
        public override void Draw(Graphics g)
        {
            Convert();
        }
        #endregion
        #region Overrides ---------

        /// <summary>
        /// Register Object with Object Manager
        /// </summary>
        /// <returns></returns>
        public override ObjectInit[] RegObject()
        {

            // Both entries use this class and differ only in label, Init method and the last name
            // passed.
            ObjectInit[] ar = new ObjectInit[2];

            ar[0] = new ObjectInit("Fibonacci Line", typeof(TickerFibonacciLineProjectionObject), "InitFibonacciP", "Circle", "FibLine");
            ar[1] = new ObjectInit("Percentage Line", typeof(TickerFibonacciLineProjectionObject), "InitPercentP", "Circle", "PercentLine");
            return ar;
        }
        #endregion
    }
}
