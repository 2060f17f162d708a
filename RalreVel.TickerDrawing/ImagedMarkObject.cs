/*
 * Draws one of three shared images at a single control point, choosing the image by MarkID, which
 * the three registered init methods set to 1, 2 or 3. Each init method first rebuilds the init
 * points and the control point array, then sets the ID. Drawing, hit testing and bounds all place
 * the image's top-left corner at the point's screen position. When no image matches, they fall
 * back to the highlight check or the base bounds.
 */
using System.Drawing.Drawing2D;
using System.Linq;
using System.Xml.Linq;
using System.Drawing;
using System.Windows.Forms;

namespace RalreVel.TickerDrawing
{
  /// <summary>
  /// Drawing of mark image object
  /// </summary>
  public class ImagedMarkObject : BaseObject
  {
    /// <summary>
    /// Static, so every mark instance shares these images; when one is null, marks of that kind
    /// draw nothing beyond the base drawing.
    /// </summary>
    public static Image LikeImage;
    public static Image DislikeImage;
    public static Image FlagImage;

    public int MarkID { get; set; }
    private PenMapper LinePen { get; set; }
    public override int ControlPointNum { get { return 1; } }
    public override int InitNum { get { return 1; } }
    public ImagedMarkObject()
    {
      ControlPoints = new ObjectPoint[ControlPointNum];
    }

    public void InitObj()
    {
      InitPoints = new PointF[1] {
        new PointF(1,1)
      };
      ControlPoints = new ObjectPoint[ControlPointNum];
    }

    public void InitLike()
    {
      InitObj();
      MarkID = 1;
    }

    public void InitDislike()
    {
      InitObj();
      MarkID = 2;
    }

    public void InitFlag()
    {
      InitObj();
      MarkID = 3;
    }

    Image GetImage()
    {
      switch (MarkID)
      {
        case 1:
          return LikeImage;
        case 2:
          return DislikeImage;
        case 3:
          return FlagImage;
        // Any other MarkID, including 0 on an object that no init method has touched, gives null.
        default:
          return null;
      }
    }

    public override bool InObject(int X, int Y)
    {
      var img = GetImage();      
      if (img != null)
      {
        var pos = ToPointF(ControlPoints[0]);        
        // The image hangs down and to the right of the control point, matching where Draw places
        // it.
        var rect = new Rectangle(new Point((int)pos.X, (int)pos.Y), img.Size);
        return rect.Contains(X, Y);
      }
      return IsClickOnHighlight(X, Y);
    }

    public override RectangleF GetMaxRect()
    {      
      var img = GetImage();
      if (img != null)
      {
        var pos = ToPointF(ControlPoints[0]);
        // The box starts 5 pixels above and left of the image but is only 5 wider, so its right
        // and bottom edges meet the image's: point (100,50) with a 16x16 image gives (95,45) sized
        // 21x21, ending at 116,66.
        var rect = new Rectangle(new Point((int)pos.X-5, (int)pos.Y-5), 
          new Size(img.Width + 5, img.Height+ 5));
        return rect;
      }
      return base.GetMaxRect();
    }

    public override void Draw(Graphics g)
    {
      base.Draw(g);
      var img = GetImage();
      if (img != null)
      {
        var pos = ToPointF(ControlPoints[0]);
        var rect = new Rectangle(new Point((int)pos.X, (int)pos.Y), img.Size);
        // Draws at the image's own size, clipped to the rectangle rather than scaled into it.
        g.DrawImageUnscaledAndClipped(img, rect);
        return;
      }
    }

    public override ObjectInit[] RegObject()
    {
      // Each entry names its init method by string, so renaming InitLike, InitDislike or InitFlag
      // requires updating these names.
      return new ObjectInit[]
      {
        new ObjectInit("Like Mark", typeof(ImagedMarkObject), "InitLike",  "Marks","Marks"),
        new ObjectInit("Dislike Mark", typeof(ImagedMarkObject), "InitDislike",  "Marks","Marks"),
        new ObjectInit("Flag Mark", typeof(ImagedMarkObject), "InitFlag",  "Marks","Marks")
      };
    }
  }
}
