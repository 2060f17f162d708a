using System.Drawing;
using System.Drawing.Drawing2D;

namespace RalreVel.TickerDrawing
{
  /// <summary>
  /// Drawing of Elliott wave circle object
  /// </summary>
  public class ElliottWaveCircleObject : ElliottWaveBase
  {
    BrushMapper Brush { get; set; }

    public override string[] LabelsText
    {
      get { return new string[] { string.Empty, "I", "II", "III", "IV", "V" }; }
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
