/*
 * Holds the settings for a two-point Fibonacci or percentage line and, when drawn, replaces itself
 * with a concrete drawing object. RegObject offers four entries of this one type. Each entry names
 * an Init method that records fibonnaciType and allocates two control points. The first Draw calls
 * Convert, which builds the TickerFibonacciBase subtype matching fibonnaciType, copies the ratios,
 * pens, flags, control points and area into it, and puts it at this object's position in
 * Manager.Objects. This object paints nothing itself, reports no hit and gives an empty bounding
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
    public class TickerFibonacciLineObject : BaseObject
    {
        #region Object

        public override int ControlPointNum
        {
            get { return 2; }
        }

        public int Transparet
        {
            get; set;
        }

        public bool ExtendLines
        {
            get; set;
        }

        public bool Levels
        {
            get; set;
        }

        public bool Price
        {
            get; set;
        }
        public FontMapper ObjectFont { get; set; }
        public int currentCase = 0;

        float[] split;
        public float[] Split
        {
            get { return split; }
            set { split = value; }
        }
        private PenMapper[] pens;
        public PenMapper[] Pens
        {
            get { return pens; }
            set { pens = value; }
        }


        /// <summary>
        /// Copies each pen into a new PenMapper carrying only Color, Width and DashStyle. It
        /// returns null when no pens are set and an empty array for an empty one.
        /// </summary>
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
        /// Set by the Init methods and read by Convert to pick the replacement type; it stays
        /// "Fibonacci" when no Init method runs.
        /// </summary>
        internal string fibonnaciType = "Fibonacci";
        public string FibonnaciType
        {
            get { return fibonnaciType; }
        }

        /// <summary>
        /// Convert copies the trend pen, transparency, levels and price flags to the replacement,
        /// but not the font or ExtendLines.
        /// </summary>
        public TickerFibonacciLineObject()
        {
   
            this.TrendPen = new PenMapper(Color.FromArgb(100, 100, 100), 1);
            this.TrendPen.DashStyle = DashStyle.Dash;
            ObjectFont = new FontMapper("Arial", 9);
            ObjectFont.TextBrush = new BrushMapper(Color.Red);
            Transparet = 30;
            Levels = true;
            Price = true;
            ExtendLines = false;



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
        /// The four Init methods differ only in the type string. InitPoints holds two points, and
        /// ControlPoints is sized for the two points the line needs.
        /// </summary>
        public void InitFibonacci()
        {
            fibonnaciType = "Fibonacci";
            InitPoints = new PointF[2] { new PointF(1, 1), new PointF(2, 2) };
            ControlPoints = new ObjectPoint[2];
        }
        public void InitFibonacciA()
        {
            fibonnaciType = "FibonacciA";
            InitPoints = new PointF[2] { new PointF(1, 1), new PointF(2, 2) };
            ControlPoints = new ObjectPoint[2];
        }
        public void InitPercent()
        {
            fibonnaciType = "Percent";
            InitPoints = new PointF[2] { new PointF(1, 1), new PointF(2, 2) };
            ControlPoints = new ObjectPoint[2];
        }
        public void InitPercentA()
        {
            fibonnaciType = "PercentA";
            InitPoints = new PointF[2] { new PointF(1, 1), new PointF(2, 2) };
            ControlPoints = new ObjectPoint[2];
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
            return 0;

        }
        public int GetCurrentCase(PointF p1, PointF p2)
        {
            return 0;
        }
        public void FixControlPoints()
        {

        }

        void Convert()
        {
            // An exact, case-sensitive match on the type string chooses the subtype.
            TickerFibonacciBase fib = null;
            if (fibonnaciType == "Fibonacci")
                fib = new TickerFibonacciObject();
            if (fibonnaciType == "FibonacciA")
                fib = new TickerFibonacciAObject();
            if (fibonnaciType == "Percent")
                fib = new TickerPrecentObject();
            if (fibonnaciType == "PercentA")
                fib = new TickerPrecentAObject();
            // InitFibo runs first so the new object has its own default ratios and pens. The
            // null-coalescing copies below keep those defaults when this object has no Split or
            // Pens of its own.
            fib.InitFibo();
            fib.Split = split ?? fib.Split;
            fib.Pens = pens ?? fib.Pens;
            fib.LinePen = TrendPen;
            fib.Transparet = Transparet;
            fib.Price = Price;
            fib.Levels = Levels;
            // The ControlPoints array reference is handed over, so both objects share one array
            // rather than a copy.
            fib.ControlPoints = ControlPoints; fib.Area = Area; fib.AreaName = AreaName;
            // Removing and reinserting at the same index keeps the replacement in this object's
            // place in the drawing order.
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
            // Draw only triggers the swap and paints nothing itself.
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

            // All four entries use this class and differ in label, Init method and the last name
            // passed.
            ObjectInit[] ar = new ObjectInit[4];
            
            ar[0] = new ObjectInit("Fibonacci Line", typeof(TickerFibonacciLineObject), "InitFibonacci", "Circle", "FibLine");
            ar[1] = new ObjectInit("Percentage Line", typeof(TickerFibonacciLineObject), "InitPercent", "Circle", "PercentLine");
            ar[2] = new ObjectInit("Fibonacci Line A", typeof(TickerFibonacciLineObject), "InitFibonacciA", "Circle", "FibLineA");
            ar[3] = new ObjectInit("Percentage Line A", typeof(TickerFibonacciLineObject), "InitPercentA", "Circle", "PercentLineA");
            return ar;
        }
        #endregion
    }
}
