''' <summary>
''' Holds one price bar as public fields: date and time as integers, and open, high, low, close and
''' volume as Single values. The constructor only copies its arguments into those fields.
''' </summary>
Public Class Quote
    Public QDate As Integer
    Public QTime As Integer
    Public QOpen As Single
    Public QHigh As Single
    Public QLow As Single
    Public QClose As Single
    Public QVolume As Single
    Public Sub New(ByRef qdate As Integer, ByRef qtime As Integer, _
        ByRef qopen As Single, ByRef qhigh As Single, ByRef qlow As Single, _
        ByRef qclose As Single, ByRef qvolume As Single)
        Me.QDate = qdate
        Me.QTime = qtime
        Me.QOpen = qopen
        Me.QHigh = qhigh
        Me.QLow = qlow
        Me.QClose = qclose
        Me.QVolume = qvolume
    End Sub
End Class
