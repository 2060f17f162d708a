/*
 * Defines seven circle-marker drawing variants, each labelling the circle with one digit from 0 to
 * 6. RegObject returns one ObjectInit per digit, naming the InitNumberN method that sets that
 * digit as the text through XInitText. The constructor gives every variant the same red brush with
 * its Alpha set to 100.
 */
using System.Drawing;
using System.Drawing.Drawing2D;

namespace RalreVel.TickerDrawing
{
	public class NumbersCircleObject : CircleTextBase
	{
		bool DrawTextVerticaly {get;set;}
		public NumbersCircleObject()
		{
			Brush = new BrushMapper(Color.FromArgb(204, 40,40));
			Brush.Alpha = 100;
		}

		public void InitNumber0()
		{
			XInitText("0");
		}
		public void InitNumber1()
		{
			XInitText("1");
		}
		public void InitNumber2()
		{
			XInitText("2");
		}
		public void InitNumber3()
		{
			XInitText("3");
		}
		public void InitNumber4()
		{
			XInitText("4");
		}
		public void InitNumber5()
		{
			XInitText("5");
		}
		public void InitNumber6()
		{
			XInitText("6");
		}
		/// <summary>
		/// Each entry names its init method as a string, so that string must match one of the
		/// InitNumber methods above exactly. The two trailing names are the same for all seven
		/// entries.
		/// </summary>
		public override ObjectInit[] RegObject()
		{
			ObjectInit[] list = new ObjectInit[7];
			list[0] = new ObjectInit("Number0", typeof(NumbersCircleObject), "InitNumber0", "Circle", "CircleM");
			list[1] = new ObjectInit("Number1", typeof(NumbersCircleObject), "InitNumber1", "Circle", "CircleM");
			list[2] = new ObjectInit("Number2", typeof(NumbersCircleObject), "InitNumber2", "Circle", "CircleM");
			list[3] = new ObjectInit("Number3", typeof(NumbersCircleObject), "InitNumber3", "Circle", "CircleM");
			list[4] = new ObjectInit("Number4", typeof(NumbersCircleObject), "InitNumber4", "Circle", "CircleM");
			list[5] = new ObjectInit("Number5", typeof(NumbersCircleObject), "InitNumber5", "Circle", "CircleM");
			list[6] = new ObjectInit("Number6", typeof(NumbersCircleObject), "InitNumber6", "Circle", "CircleM");
			return list;
		}

	}
}
