''' <summary>
''' The panel of the chart control library (with Mirrored for right-to-left layouts), under the
''' name MideRo's forms create.
''' </summary>
Public Class cntrl_PanleEx
    Inherits ChartControl.cntrl_PanleEx
End Class
