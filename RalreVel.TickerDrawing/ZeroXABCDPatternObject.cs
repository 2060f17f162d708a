/*
 * Draws a six-point 0-X-A-B-C-D harmonic pattern: consecutive control points are joined by
 * labelled legs, and three dashed lines link alternate points, each with a percentage from
 * DrawPercentage. Drawing is progressive, since a leg appears only once its end point differs from
 * point 0. Points still resting on point 0 while the pattern is being placed are therefore
 * skipped. Hit testing follows the polyline through all six points, and the bounds pad the control
 * points' box with a margin for labels.
 */
using System;

using System.Drawing;
using System.Drawing.Drawing2D;
using System.Xml.Linq;


namespace RalreVel.TickerDrawing
{
  /// <summary>
  /// Drawing of 0X ABCD Pattern
  /// </summary>
  public class ZeroXABCDPatternObject : PercentHarmonicsBase
  {
    
    #region properties & fields

    BrushMapper Brush { get; set; }
    public override int ControlPointNum { get { return 6; } }
    public override int InitNum { get { return 6; } }
    #endregion

    #region constructor
    /// <summary>
    /// Object process
    /// </summary>
    public ZeroXABCDPatternObject()
    {
      ControlPoints = new ObjectPoint[ControlPointNum];

      ObjectFont = new FontMapper("Tohama", 8);
      ObjectFont.TextBrush.Color = Color.White;
      ObjectFont.TextBrush.Color2 = Color.Green;
    }
    /// <summary>
    /// Clicked on object or near object
    /// </summary>
    public override bool InObject(Int32 X, Int32 Y)
    {
      //Checking main object
      GraphicsPath gp = new GraphicsPath();
      Pen p = LinePen.GetPen();
      gp.AddLines(ToPoints(ControlPoints));
      // How close a click must be is set by MeasurementPen's width, not by the line pen.
      bool inObj = gp.IsOutlineVisible(new Point(X,Y), MeasurementPen);
      gp.Dispose();
      return inObj || IsClickOnHighlight(X, Y);
    }

    public override RectangleF GetMaxRect()
    {
      // Each extreme starts at the opposite limit so the first point sets all four.
      float x_max = Single.MinValue, x_min = Single.MaxValue, y_max = Single.MinValue, y_min = Single.MaxValue;
      for (int i = 0; i < ControlPoints.Length; ++i)
      {
        PointF p = ToPointF(ControlPoints[i]);
        if (p.Y > y_max)
          y_max = p.Y;
        if (p.Y < y_min)
          y_min = p.Y;
        if (p.X > x_max)
          x_max = p.X;
        if (p.X < x_min)
          x_min = p.X;
      }
      // Pads 60 left, 40 right, 30 top and 30 bottom: x from 100 to 300 gives left 40 and width
      // 300, ending at 340.
      return new RectangleF(x_min - 60, y_min - 30, Math.Abs(x_max - x_min) + 100, Math.Abs(y_max - y_min) + 60);
    }
    #endregion

    /// <summary>
    /// Draw pattern with its labels and percentages
    /// </summary>
    public override void Draw(Graphics g)
    {
      base.Draw(g);

      PointF p1 = ToPointF(ControlPoints[0]);
      PointF p2 = ToPointF(ControlPoints[1]);
      PointF p3 = ToPointF(ControlPoints[2]);
      PointF p4 = ToPointF(ControlPoints[3]);
      PointF p5 = ToPointF(ControlPoints[4]);
      PointF p6 = ToPointF(ControlPoints[5]);

      Pen pen = LinePen.GetPen();
      // A copy, so setting the dash style and width does not change the pen LinePen hands out.
      var dashpen = (Pen)pen.Clone();
      dashpen.DashStyle = DashStyle.Dash;
      dashpen.Width = 0.5f;
      //draw lines between points
      if (p1 != p2)
      {
        g.DrawLine(pen, p1, p2);
        DrawLable(g, "0", p1, p2, LinePen.Color);
      }

      // Each leg is tested against point 0, not against the previous point, matching how unplaced
      // points sit on point 0.
      if (p1 != p3)
      {
        g.DrawLine(pen, p2, p3);
        DrawLable(g, "X", p2, p3, LinePen.Color);
      }
      
      if (p1 != p4)
      {
        g.DrawLine(pen, p3, p4);
        DrawLable(g, "A", p3, p4, LinePen.Color);

        //extraction line
        g.DrawLine(dashpen, p2, p4);
        // The ratio uses X, A and B and is placed along the dashed X-B line.
        DrawPercentage(g, ControlPoints[1], ControlPoints[2], ControlPoints[3], p2, p4, LinePen.Color);
      }
      
      if (p1 != p5)
      {
        g.DrawLine(pen, p4, p5);
        DrawLable(g, "B", p4, p5, LinePen.Color);
      }
      
      if (p1 != p6)
      {
        g.DrawLine(pen, p5, p6);
        DrawLable(g, "C", p5, p6, LinePen.Color);

        //extraction line
        g.DrawLine(dashpen, p3, p5);
        // The ratio uses A, B and C and is placed along the dashed C-A line.
        DrawPercentage(g, ControlPoints[2], ControlPoints[3], ControlPoints[4], p5, p3, LinePen.Color);
      }

      if (p1 != p6)
      {
        // Same condition as the C leg. The D label is placed with the leg's points reversed,
        // starting from D.
        DrawLable(g, "D", p6, p5, LinePen.Color);

        //extraction line
        g.DrawLine(dashpen, p6, p4);
        // The ratio uses B, C and D and is placed along the dashed D-B line.
        DrawPercentage(g, ControlPoints[3], ControlPoints[4], ControlPoints[5], p6, p4, LinePen.Color);
      }
    }

    public override ObjectInit[] RegObject()
    {
      return new ObjectInit[]
               {
                 new ObjectInit("05Pattern", typeof(ZeroXABCDPatternObject), "InitPattern", "Patterns",
                                "CircleM")
               };
    }

    /*
    *           (A)
             /\
            /     \
    (0)   /        (X)
           \        /
             \     /
              (B) 
             /    \
       (C) /       \
           \        / 
            \     /
               \ /
               (D)             p1 - 0
                               p2 - X
                               p3 - A
                               p4 - B
                               p5 - C
                               p6 - D
     */
  }
}
