/*
 * Sets up a four-point Elliott correction labelled a, b and c after an empty first label for the
 * starting point, drawn with a blue line pen.
 */
using System.Drawing;
using System.Drawing.Drawing2D;

namespace RalreVel.TickerDrawing
{
  /// <summary>
  /// Drawing of Elliot wave minor retracement object
  /// </summary>
  public class ElliottWaveMinorRetracementObject : ElliottWaveBase
  {
    BrushMapper Brush { get; set; }

    public override string[] LabelsText
    {
      get { return new string[] { string.Empty, "a", "b", "c" }; }
    }
    public override int ControlPointNum { get { return 4; } }

    public override void InitElliott()
    {
      base.InitElliott();
      // Assigned after base.InitElliott so this pen replaces whatever line pen the base
      // initialization leaves.
      LinePen = new PenMapper(Color.FromArgb(0, 122, 200));

    }
  }
}
