/*
 * Sets up a six-point Elliott wave labelled 1 to 5 after an empty first label, so the label array
 * holds one entry per control point, drawn with a blue line pen.
 */
using System.Drawing;
using System.Drawing.Drawing2D;

namespace RalreVel.TickerDrawing
{
  /// <summary>
  /// Drawing of Elliott wave minor object
  /// </summary>
  public class ElliottWaveMinorObject : ElliottWaveBase
  {
    BrushMapper Brush { get; set; }

    public override string[] LabelsText
    {
      get { return new string[] { string.Empty, "1", "2", "3", "4", "5" }; }
    }
    public override int ControlPointNum { get { return 6; } }

    public override void InitElliott()
    {
      base.InitElliott();
      // Assigned after base.InitElliott so this pen replaces whatever line pen the base
      // initialization leaves.
      LinePen = new PenMapper(Color.FromArgb(0, 122, 200));

    }
  }
}
