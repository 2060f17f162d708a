/*
 * Sets up a four-point Elliott correction labelled A, B and C after an empty first label for the
 * starting point, drawn with a blue line pen.
 */
using System.Drawing;
using System.Drawing.Drawing2D;

namespace RalreVel.TickerDrawing
{
  /// <summary>
  /// Drawing of Elliott wave major retracement object
  /// </summary>
  public class ElliottWaveMajorRetracementObject : ElliottWaveBase
  {
    BrushMapper Brush { get; set; }

    public override string[] LabelsText
    {
      get { return new string[] { string.Empty, "A", "B", "C" }; }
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
