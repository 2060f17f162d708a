// Stand-in for CBalloonToolTip (a third-party balloon tooltip that no registry serves): a WinForms
// ToolTip drawn as a balloon.
using System.Windows.Forms;

public class CBalloonToolTip : ToolTip
{
    public CBalloonToolTip()
    {
        IsBalloon = true;
    }
}
