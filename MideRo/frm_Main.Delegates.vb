' Declares nested delegate types on the form, each fixing a parameter list that a Sub must match
' before it can be wrapped and invoked through that delegate; apart from these delegates, the
' class body here holds no members.
#Region " Imports "

Imports System
Imports System.Drawing


#End Region
Partial Public Class frm_Main
    Inherits Form

#Region " Constructor "


#End Region

#Region " Private Members "

#End Region

#Region " Properties "

#End Region

#Region " Events "
    Delegate Sub DelStartProgressBarTimer()
    ''' <summary>
    ''' Same parameter list as a FormClosing event handler: the sender plus its
    ''' FormClosingEventArgs.
    ''' </summary>
    Delegate Sub DelCloseChartCenter(ByVal sender As Object, ByVal e As FormClosingEventArgs)
    Delegate Sub DelOpenNewChart(ByVal ticker As String)
    Delegate Sub DelProcessOpenNewChart(ByVal ticker As String)
    Delegate Sub DelShowHideTickerChart(ByVal show As Boolean)
    Delegate Sub DelRecieveRealTimeData(ByVal action As Boolean)
    Delegate Sub DelPushRealTimeData(ByVal jsonString As String)
    Delegate Sub DelShowDownoladingLiveDataImage(ByVal show As Boolean)
    Delegate Sub DelReloadLiveChart()
    Delegate Sub DelRefreshStatusStrip(ByVal connected As Boolean)

#End Region

#Region " Methods "

#End Region

#Region " Functions "

#End Region

#Region " Subs & Event Handlers "


#End Region



End Class
