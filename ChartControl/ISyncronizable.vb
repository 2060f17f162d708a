' Shows, hides, redraws and schedules a component inside a parent control, exposing its visibility
' and priority.
Imports System.Windows.Forms
Public Interface ISyncronizable
    ReadOnly Property IsShown() As Boolean
    ReadOnly Property Priority() As Integer
    Sub PostShow(ByVal parent As Control)
    Sub PostHide()
    Sub ReShow()
    Sub OnSchedule()
    Sub ReInvalidate()
End Interface
