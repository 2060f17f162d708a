''' <summary>
''' The group box of the chart control library (with Mirrored for right-to-left layouts), under the
''' name MideRo's forms create.
''' </summary>
Public Class cntl_GroupBoxEx
    Inherits ChartControl.cntl_GroupBoxEx
End Class
