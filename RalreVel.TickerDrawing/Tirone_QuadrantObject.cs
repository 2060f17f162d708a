/*
 * Draws horizontal price levels between two control points: three Tirone levels or five quadrant
 * lines, picked by the registered Init method. CalcPoint maps each split fraction to a price
 * between the two points' prices and places it at their X positions. GetMaxRect spans the full
 * canvas height and reaches the canvas edges when OpenStart or OpenEnd is set. After drawing once,
 * the object swaps itself in the manager's list for an intervals object that shares its control
 * points and pen.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Xml.Serialization;

using RalreVel;
namespace RalreVel.TickerDrawing
{
	public class Tirone_QuadrantObject : LineGroupObject
	{
		private bool showAuxLine = false;
		FormulaData fd;

		private bool openStart= false;
		[XmlAttribute]
		[DefaultValue(false)]
		public bool OpenStart
		{
			get { return openStart; }
			set { openStart = value; }
		}
		
		private bool openEnd= false;
		[DefaultValue(false)]
		[XmlAttribute]
		public bool OpenEnd
		{
			get { return openEnd; }
			set { openEnd = value; }
		}
		public Tirone_QuadrantObject()
		{
		}

		SegmentCollection scLines = new SegmentCollection();

		float[] split;
		public float[] Split
		{
			get{ return split;}
			set{ split = value;} 
		}

		public void InitTironeLevels()
		{
			split = new float[]{0.33333333f, 0.5f, 0.66666667f};
		}
		public void InitQuadrantLines()
		{
			split = new float[]{1f, 0.25f, 0.5f, 0.75f, 0f};
		}
		double GetPrice(int LineIndex)
		{

			// A fraction of 1 gives the first control point's price and 0 gives the second. With
			// prices 120 and 100, a fraction of 0.25 gives (120-100)*0.25+100 = 105.
			return (ControlPoints[0].Y - ControlPoints[1].Y)*split[LineIndex] + ControlPoints[1].Y;
		}

		public override void CalcPoint()
		{
			// With no formula data, it returns before touching pfStart and pfEnd, so their
			// previous contents stay as they are.
			if(Area.FormulaDataArray.Count == 0) return;
			fd = Area.FormulaDataArray[0];
			SetSnapPrice(SnapType.Price);

			PointF AStart = ToPointF(ControlPoints[0]);
			PointF AEnd = ToPointF(ControlPoints[1]);

			pfStart = new PointF[split.Length];
			pfEnd = new PointF[split.Length];

			ObjectPoint op = new ObjectPoint(ControlPoints[0].X, 0);
			for (int i = 0; i < split.Length; i++)
			{
				op.Y = GetPrice(i);
				PointF pf = ToPointF(op);
				pfStart[i] = new PointF(AStart.X, pf.Y);
				pfEnd[i] = new PointF(AEnd.X, pf.Y);
			}
			OpenStartEnd(openStart, openEnd);
		}
		public override RectangleF GetMaxRect()
		{
			PointF B = ToPointF(ControlPoints[0]);
			PointF E = ToPointF(ControlPoints[1]);

			Rectangle r = Area.Canvas.Rect;
			B.Y = r.Y;
			E.Y = r.Bottom;
			if (openStart)
				B.X = r.Left;

			if (openEnd)
				E.X = r.Right;
			return base.GetMaxRect(new PointF[]{B,E});
		}

		private void Convert()
		{
			IntervalsBase intervals;
			// Any init method other than InitTironeLevels falls through to the quadrant variant.
			if (ObjectType.InitMethod == "InitTironeLevels")
				intervals = new TironeIntervalsObject();
			else
				intervals = new QuadrantIntervalObject();

			intervals.InitInterval();
			intervals.LinePen = LinePen;
			
			intervals.ControlPoints = ControlPoints;
			// Inserting at the same index keeps the replacement in this object's place in the list
			// order.
			int Index = Manager.Objects.IndexOf(this);
			Manager.Objects.Remove(this);
			Manager.Objects.Insert(Index, intervals);
			
		}
		public override void Draw(Graphics g)
		{
			base.Draw (g);
			Convert();	
		}

		public override ObjectInit[] RegObject()
		{
			ObjectInit[] list = new ObjectInit[2];
			list[0] = new ObjectInit("Tirone Levels", typeof(Tirone_QuadrantObject), "InitTironeLevels", "TironeLevels", "TironeLevels");
			list[1] = new ObjectInit("Quadrant Lines", typeof(Tirone_QuadrantObject), "InitQuadrantLines", "QuadrantLines", "QuadrantLines");
			return list;
		}

	}
}
