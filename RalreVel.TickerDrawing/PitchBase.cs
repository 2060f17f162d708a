/*
 * Draws pitchfork-style channel tools from three control points: a start point and two handles
 * whose midpoint, RayCrossPoint in each concrete class, the median ray passes through. Draw clears
 * the hit-test segment list, runs CalculateRay to fill RayStartPoint, RayCrossPoint and
 * RayEndPoint, then runs DrawForks, which reads those fields, so the order matters. After that it
 * draws the median ray. Every drawn segment goes into drawnPoints, which InObject tests with a
 * tolerance of 7. PitchFanBase draws rays fanning out from the ray start, while PitchForkBase
 * draws lines from offset points toward a shifted ray end. The split fractions set how far each
 * level sits from the cross point toward the handles.
 */
using System;
using System.Collections.Generic;
using System.Drawing.Drawing2D;
using System.Drawing;


namespace RalreVel.TickerDrawing
{
  public class PitchBase : MultiLevelObjectsBase
  {
    public override int ControlPointNum { get { return 3; } }
    public override int InitNum { get { return 3; } }

    /// <summary>
    /// Segments drawn during the latest Draw, stored as start/end pairs; empty before the first
    /// paint, in which case InObject relies only on the highlight check.
    /// </summary>
    protected List<KeyValuePair<PointF, PointF>> drawnPoints = new List<KeyValuePair<PointF, PointF>>();

    /// <summary>
    /// Filled by CalculateRay on each Draw; they stay PointF.Empty until then, and the base no-op
    /// override leaves them unchanged.
    /// </summary>
    protected PointF RayEndPoint = PointF.Empty;
    protected PointF RayStartPoint = PointF.Empty;
    protected PointF RayCrossPoint = PointF.Empty;

    /// <summary>
    /// Constructor
    /// </summary>
    public PitchBase()
    {
      ControlPoints = new ObjectPoint[ControlPointNum];

      LinePen = new PenMapper(Color.Red, 2);
      LinePen.Alpha = 255;
      // Used as the alpha (30 of 255) for the filled bands in DrawForks.
      Transparet = 30;

      SmoothingMode = ObjectSmoothingMode.AntiAlias;
    }

    /// <summary>
    /// Inits default property values
    /// </summary>
    public virtual void InitFork()
    {
      ControlPoints = new ObjectPoint[ControlPointNum];
      InitPoints = new PointF[1] { new PointF(1, 3) };

      // split and pens must have equal length, because DrawForks reads pens[i] for every index of
      // split.
      split = new float[] { 0.5f, 1.0f };
      pens = new PenMapper[2];
      pens[0] = new PenMapper(Color.FromArgb(18, 54, 67), 1);
      // Dark blue
      pens[1] = new PenMapper(Color.FromArgb(37, 26, 83), 1);

    }
    public override bool InObject(Int32 X, Int32 Y)
    {
      foreach (var rp in drawnPoints)
      {
        // Tests every fork line, the handle line and the median ray recorded during the last
        // paint.
        if (InLineSegment(X, Y, rp.Key, rp.Value, 7))
          return true;
      }
      return IsClickOnHighlight(X, Y);
    }
    protected override bool IsMouseOverHighlight(float x, float y)
    {
      // The highlight follows the median ray rather than the fork lines.
      return base.IsMouseOverHighlight(x, y, RayStartPoint, RayEndPoint);
    }
    protected override PointF GetHighLightStartPoint()
    {
      return RayStartPoint;
    }
    protected override PointF GetHighLightEndPoint()
    {
      return RayEndPoint;
    }

    public override RectangleF GetMaxRect()
    {
      // Returns the whole drawing area rather than a box around the control points, so the bounds
      // do not depend on where the computed rays end.
      return Area.Rect;
    }
    protected virtual void CalculateRay()
    { }
    protected virtual void DrawForks(Graphics g)
    {}
    /// <summary>
    /// Draw Preview
    /// </summary>
    public override void Draw(Graphics g)
    {
      g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality;
      base.Draw(g);

      // Cleared first so that segments from an earlier paint, possibly at old positions, stop
      // being hit-testable.
      drawnPoints.Clear();

      // Must run before DrawForks, which builds its levels from RayCrossPoint, RayStartPoint and
      // RayEndPoint.
      CalculateRay();
      DrawForks(g);
      drawnPoints.Add(new KeyValuePair<PointF, PointF>(RayStartPoint, RayEndPoint));

      g.DrawLine(LinePen.GetPen(), RayStartPoint, RayEndPoint);
    }

    public override ObjectInit[] RegObject()
    {
      // Registers PitchForkObject with InitFork, not PitchBase itself.
      return new ObjectInit[]
               {
                 new ObjectInit("Pitch Fork", typeof(PitchForkObject), "InitFork", "Channel",
                                "ChannelCross")
               };
    }
  }

  public class PitchFanBase : PitchBase
  {
    protected override void DrawForks(Graphics g)
    {
      PointF start = ToPointF(ControlPoints[0]);
      PointF p2 = ToPointF(ControlPoints[1]);
      PointF p3 = ToPointF(ControlPoints[2]);

      // Because RayCrossPoint is the midpoint of the handles, this equals half their vertical span
      // whichever handle is p2: cross y 100 and p2 y 60 give 40.
      float deltaY = Math.Abs(RayCrossPoint.Y - p2.Y);

      PointF first_p1_ = p2;
      PointF first_p2_ = p2;
      PointF first_p3_ = p2;
      PointF first_p4_ = p2;

      // The handle higher on screen, meaning the one with the smaller Y.
      PointF p23 = p3.Y < p2.Y ? p3 : p2;

      for (int i = 0; i < split.Length; i++)
      {
        PointF p1 = RayStartPoint;
        // Offsets from the cross point toward the upper handle by split[i]: cross (200,100), p23
        // (180,60), deltaY 40 and split 0.5 give (190,80); at split 1.0 the point lands on p23
        // itself.
        PointF end = GraphicsUtil.GetRayAcrossPoints(p1, new PointF(RayCrossPoint.X + (p23.X - RayCrossPoint.X) * split[i], RayCrossPoint.Y - deltaY * split[i]), 100000);

        PointF p11 = RayStartPoint;
        // Mirror of the offset through the cross point: the same example gives (210,120), and at
        // split 1.0 it lands on the lower handle.
        PointF end1 = GraphicsUtil.GetRayAcrossPoints(p1, new PointF(RayCrossPoint.X + (p23.X - RayCrossPoint.X) * (-split[i]), RayCrossPoint.Y + deltaY * split[i]), 100000);

        // Later levels fill the strip between the previous level's line, carried in first_*, and
        // this one on each side; level 0 fills the band between its own two lines.
        if (i > 0)
        {
          g.FillPolygon(new SolidBrush(Color.FromArgb(Transparet, pens[i].Color.R, pens[i].Color.G, pens[i].Color.B)),
            new[] { first_p2_, first_p1_, end, p1 });

          g.FillPolygon(new SolidBrush(Color.FromArgb(Transparet, pens[i].Color.R, pens[i].Color.G, pens[i].Color.B)),
            new[] { first_p4_, first_p3_, end1, p11 });
        }
        else
        {
          g.FillPolygon(new SolidBrush(Color.FromArgb(Transparet, pens[i].Color.R, pens[i].Color.G, pens[i].Color.B)),
            new[] { p1, end, end1, p11 });
        }

        drawnPoints.Add(new KeyValuePair<PointF, PointF>(p1, end));
        drawnPoints.Add(new KeyValuePair<PointF, PointF>(p11, end1));

        g.DrawLine(pens[i].GetPen(), p1, end);
        g.DrawLine(pens[i].GetPen(), p11, end1);

        // Carries this level's lines into the next iteration, which fills the strip out to its own
        // lines.
        first_p1_ = end;
        first_p2_ = p1;
        first_p3_ = end1;
        first_p4_ = p11;
      }
      // The line joining the two handles uses the main pen and is also hit-testable.
      g.DrawLine(LinePen.GetPen(), p2, p3);
      drawnPoints.Add(new KeyValuePair<PointF, PointF>(p2, p3));
    }
  }

  public class PitchForkBase : PitchBase
  {

    protected override void DrawForks(Graphics g)
    {
      PointF start = ToPointF(ControlPoints[0]);
      PointF p2 = ToPointF(ControlPoints[1]);
      PointF p3 = ToPointF(ControlPoints[2]);

      float deltaY = Math.Abs(RayCrossPoint.Y - p2.Y);

      PointF first_p1_ = p2;
      PointF first_p2_ = p2;
      PointF first_p3_ = p2;
      PointF first_p4_ = p2;

      PointF p23 = p3.Y < p2.Y ? p3 : p2;

      for (int i = 0; i < split.Length; i++)
      {
        // Same offset point as the fan uses: cross (200,100), p23 (180,60), split 0.5 gives
        // (190,80).
        PointF p1 = new PointF(RayCrossPoint.X + (p23.X - RayCrossPoint.X) * split[i], RayCrossPoint.Y - deltaY * split[i]);
        // The far end is RayEndPoint moved vertically by as much as p1 sits above the cross point;
        // in the example it is 20 pixels higher.
        PointF endRayStart = new PointF(RayEndPoint.X, RayEndPoint.Y - (RayCrossPoint.Y - p1.Y));
        PointF p11 = new PointF(RayCrossPoint.X + (p23.X - RayCrossPoint.X) * (-split[i]), RayCrossPoint.Y + deltaY * split[i]);
        // Moves RayEndPoint down by as much as the mirrored point p11 sits below the cross point.
        PointF end1RayStart = new PointF(RayEndPoint.X, RayEndPoint.Y - (RayCrossPoint.Y - p11.Y));
        
        if (i > 0)
        {
          g.FillPolygon(new SolidBrush(Color.FromArgb(Transparet, pens[i].Color.R, pens[i].Color.G, pens[i].Color.B)),
            new[] { first_p2_, first_p1_, endRayStart, p1 });

          g.FillPolygon(new SolidBrush(Color.FromArgb(Transparet, pens[i].Color.R, pens[i].Color.G, pens[i].Color.B)),
            new[] { first_p4_, first_p3_, end1RayStart, p11 });
        }
        else
        {
          g.FillPolygon(new SolidBrush(Color.FromArgb(Transparet, pens[i].Color.R, pens[i].Color.G, pens[i].Color.B)),
            new[] { p1, endRayStart, end1RayStart, p11 });
        }
        
        drawnPoints.Add(new KeyValuePair<PointF, PointF>(p1, endRayStart));
        drawnPoints.Add(new KeyValuePair<PointF, PointF>(p11, end1RayStart));

        g.DrawLine(pens[i].GetPen(), p1, endRayStart);
        g.DrawLine(pens[i].GetPen(), p11, end1RayStart);

        first_p1_ = endRayStart;
        first_p2_ = p1;
        first_p3_ = end1RayStart;
        first_p4_ = p11;
      }
      g.DrawLine(LinePen.GetPen(), p2, p3);
      drawnPoints.Add(new KeyValuePair<PointF, PointF>(p2, p3));
    }
  }

  public class InsidePitchForkObject : PitchForkBase
  {
    public override void InitFork()
    {
      base.InitFork();
      // Recolours the two levels that base.InitFork created, keeping its split values.
      pens[0] = new PenMapper(Color.FromArgb(230, 150, 64), 1);
      pens[1] = new PenMapper(Color.FromArgb(164, 4, 4), 1);
      LinePen = new PenMapper(Color.FromArgb(204, 104, 104), 1);
    }

    protected override void CalculateRay()
    {
      PointF start = ToPointF(ControlPoints[0]);
      PointF cross = ToPointF(ControlPoints[1]);
      PointF end = ToPointF(ControlPoints[2]);
      // Midpoint of start and cross: start (0,0) and cross (100,40) give (50,20).
      RayStartPoint = new PointF(start.X + (cross.X - start.X) / 2, cross.Y + (start.Y - cross.Y) / 2);
      RayCrossPoint = new PointF(cross.X + (end.X - cross.X) / 2, cross.Y + (end.Y - cross.Y) / 2);
      if (start.Equals(end))
      {//draws ray
        RayEndPoint = GraphicsUtil.GetRayAcrossPoints(RayStartPoint, cross, 100000);
      }
      else
      {//draws fork
        // The median ray points from the start-cross midpoint through the midpoint of the two
        // handles.
        RayEndPoint = GraphicsUtil.GetRayAcrossPoints(RayStartPoint, RayCrossPoint, 100000);
      }
      // Moved after RayEndPoint is computed, so the median is drawn from the handle midpoint while
      // its direction still comes from the start-cross midpoint.
      RayStartPoint = RayCrossPoint;
    }

    protected override void DrawForks(Graphics g)
    {
      if (ControlPoints[0].Equals(ControlPoints[2]))
        return;
      base.DrawForks(g);
    }

    public override void Draw(Graphics g)
    {
      // Nothing is drawn while start and cross coincide.
      if (ControlPoints[0].Equals(ControlPoints[1]))
        return;

      if (!ControlPoints[0].Equals(ControlPoints[2]))
        base.Draw(g);

      PointF start = ToPointF(ControlPoints[0]);
      PointF cross = ToPointF(ControlPoints[1]);
      PointF end = ToPointF(ControlPoints[2]);
      // Recomputed here because CalculateRay overwrote RayStartPoint with the cross point.
      PointF rayStart = new PointF(start.X + (cross.X - start.X) / 2, cross.Y + (start.Y - cross.Y) / 2);

      // These two guide lines are added after base.Draw has cleared the list, so they stay
      // hit-testable.
      drawnPoints.Add(new KeyValuePair<PointF, PointF>(start, cross));
      drawnPoints.Add(new KeyValuePair<PointF, PointF>(rayStart, end));

      g.DrawLine(LinePen.GetPen(), start, cross);
      g.DrawLine(LinePen.GetPen(), rayStart, end);
    }
  }

  public class PitchFanObject : PitchFanBase
  {
    protected override void CalculateRay()
    {
      var start = ToPointF(ControlPoints[0]);
      PointF cross = ToPointF(ControlPoints[1]);
      PointF end = ToPointF(ControlPoints[2]);
      // The fan's rays all start at the first control point.
      RayStartPoint = start;
      RayCrossPoint = new PointF(cross.X + (end.X - cross.X) / 2, cross.Y + (end.Y - cross.Y) / 2);
      if (start.Equals(end))
      {//draws ray
        RayEndPoint = GraphicsUtil.GetRayAcrossPoints(start, cross, 100000);
      }
      else
      {//draws fork
        RayEndPoint = GraphicsUtil.GetRayAcrossPoints(start, RayCrossPoint, 100000);
      }
    }

    protected override void DrawForks(Graphics g)
    {
      if (ControlPoints[0].Equals(ControlPoints[2]))
        return;
      base.DrawForks(g);
    }

    public override void Draw(Graphics g)
    {
      // Nothing is drawn while start and cross coincide.
      if (ControlPoints[0].Equals(ControlPoints[1]))
        return;
      base.Draw(g);
    }
  }

  public class PitchForkObject : PitchForkBase
  {

    /// <summary>
    /// Does not call base.InitFork, so there is a single level at split 1.0, whose fork lines start
    /// at the handles. LinePen keeps the constructor's red pen of width 2.
    /// </summary>
    public override void InitFork()
    {
      ControlPoints = new ObjectPoint[ControlPointNum];
      InitPoints = new PointF[1] { new PointF(1, 3) };

      split = new float[] { 1.0f };
      pens = new PenMapper[1];
      // Dark blue
      pens[0] = new PenMapper(Color.FromArgb(37, 26, 83), 1);
    }
    protected override void CalculateRay()
    {
      PointF start = ToPointF(ControlPoints[0]);
      PointF cross = ToPointF(ControlPoints[1]);
      PointF end = ToPointF(ControlPoints[2]);
      // Unlike the inside fork, the median starts at the first control point itself.
      RayStartPoint = start;
      RayCrossPoint = new PointF(cross.X + (end.X - cross.X) / 2, cross.Y + (end.Y - cross.Y) / 2);
      if (start.Equals(end))
      {//draws ray
        RayEndPoint = GraphicsUtil.GetRayAcrossPoints(start, cross, 100000);
      }
      else
      {//draws fork
        RayEndPoint = GraphicsUtil.GetRayAcrossPoints(start, RayCrossPoint, 100000);
      }
    }

    protected override void DrawForks(Graphics g)
    {
      if (ControlPoints[0].Equals(ControlPoints[2]))
        return;
      base.DrawForks(g);
    }

    public override void Draw(Graphics g)
    {
      if (ControlPoints[0].Equals(ControlPoints[1]))
        return;
      base.Draw(g);
    }
  }

  public class SchiffPitchForkObject : PitchForkBase
  {
    protected override void CalculateRay()
    {
      PointF start = ToPointF(ControlPoints[0]);
      PointF cross = ToPointF(ControlPoints[1]);
      PointF end = ToPointF(ControlPoints[2]);
      // Keeps the start point's X but takes the Y halfway between start and cross: start (0,0) and
      // cross (100,40) give (0,20).
      RayStartPoint = new PointF(start.X, cross.Y + (start.Y - cross.Y) / 2);
      RayCrossPoint = new PointF(cross.X + (end.X - cross.X) / 2, cross.Y + (end.Y - cross.Y) / 2);
      if (start.Equals(end))
      {//draws ray
        RayEndPoint = GraphicsUtil.GetRayAcrossPoints(RayStartPoint, cross, 100000);
      }
      else
      {//draws fork
        RayEndPoint = GraphicsUtil.GetRayAcrossPoints(RayStartPoint, RayCrossPoint, 100000);
      }
    }

    protected override void DrawForks(Graphics g)
    {
      if (ControlPoints[0].Equals(ControlPoints[2]))
        return;
      base.DrawForks(g);
    }

    public override void Draw(Graphics g)
    {
      // Nothing is drawn while start and cross coincide.
      if (ControlPoints[0].Equals(ControlPoints[1]))
        return;

      if (!ControlPoints[0].Equals(ControlPoints[2]))
        base.Draw(g);

      PointF start = ToPointF(ControlPoints[0]);
      PointF cross = ToPointF(ControlPoints[1]);
      // The start-to-cross line is added after base.Draw clears the list, so it stays
      // hit-testable.
      drawnPoints.Add(new KeyValuePair<PointF, PointF>(start, cross));

      g.DrawLine(LinePen.GetPen(), start, cross);
    }
  }
}
