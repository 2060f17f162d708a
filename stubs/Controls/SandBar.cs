// Stand-in for TD.SandBar (a third-party toolbar library that no registry serves), with only what the
// chart control uses: ButtonItem, and ControlContainerItem, a toolbar item that hosts a control.
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace TD.SandBar
{
    public class ButtonItem : Component
    {
    }

    public class ControlContainerItem : Component
    {
        public ControlContainerItem(Control containedControl)
        {
            ContainedControl = containedControl;
        }

        public Control ContainedControl { get; set; }

        public Color ForeColor { get; set; }

        public void Invalidate()
        {
            ContainedControl?.Invalidate();
        }
    }
}
