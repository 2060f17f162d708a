' Adds technical indicators to the active chart from menu items and toolbar buttons, and records
' how often each indicator is used. Fixed-period menu items build an indicator expression from
' their own Tag and send it to the main price area. Other items pass only a name, or send
' oscillator-style indicators to a new area. AddOtherIndicator creates toolbar buttons whose Tag
' holds the expression, wires them to myTSB_Click, and seeds IndicatorsUsage under keys of the
' form "name$expression"; later clicks update those same counts. IsOnMainArea picks the chart area
' for Any_Indic_Click, and the remaining helpers build language-dependent group boxes and buttons.
Imports RalreVel
Imports RalreVel.TickerDrawing
Imports RalreVel.TickerForm
Imports MiveDex
Imports RalreVel.TickerSecurityClass


Imports ChartControl


Imports Newtonsoft.Json

Imports System.Runtime.InteropServices

Imports TenTec.Windows.iGridLib

Imports TD.SandDock
Imports System.Data.OleDb
Imports System.Management

Partial Public Class frm_Main
    Inherits System.Windows.Forms.Form

#Region "Menus"


    ''' <summary>
    ''' The menu item's Tag supplies the period text, so a Tag of "20" produces
    ''' "SimpleMovingAverage(Period:=20)". The six SMA handlers differ only in which item's Tag they
    ''' read.
    ''' </summary>
    Private Sub PeriodsSimpleMAToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PeriodsSimpleMAToolStripMenuItem.Click
        m_ActiveChartControl.TickerChartChartControl1.AddIndicatorOnMainArea("SimpleMovingAverage(Period:=" + PeriodsSimpleMAToolStripMenuItem.Tag + ")")
    End Sub
    Private Sub PeriodsSimpleMAToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PeriodsSimpleMAToolStripMenuItem1.Click
        m_ActiveChartControl.TickerChartChartControl1.AddIndicatorOnMainArea("SimpleMovingAverage(Period:=" + PeriodsSimpleMAToolStripMenuItem1.Tag + ")")
    End Sub
    Private Sub PeriodsSimpleMAToolStripMenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PeriodsSimpleMAToolStripMenuItem2.Click
        m_ActiveChartControl.TickerChartChartControl1.AddIndicatorOnMainArea("SimpleMovingAverage(Period:=" + PeriodsSimpleMAToolStripMenuItem2.Tag + ")")
    End Sub
    Private Sub PeriodsSimpleMAToolStripMenuItem3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PeriodsSimpleMAToolStripMenuItem3.Click
        m_ActiveChartControl.TickerChartChartControl1.AddIndicatorOnMainArea("SimpleMovingAverage(Period:=" + PeriodsSimpleMAToolStripMenuItem3.Tag + ")")

    End Sub
    Private Sub PeriodsSimpleMAToolStripMenuItem4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PeriodsSimpleMAToolStripMenuItem4.Click
        m_ActiveChartControl.TickerChartChartControl1.AddIndicatorOnMainArea("SimpleMovingAverage(Period:=" + PeriodsSimpleMAToolStripMenuItem4.Tag + ")")
    End Sub
    Private Sub PeriodsSimpleMAToolStripMenuItem5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PeriodsSimpleMAToolStripMenuItem5.Click
        m_ActiveChartControl.TickerChartChartControl1.AddIndicatorOnMainArea("SimpleMovingAverage(Period:=" + PeriodsSimpleMAToolStripMenuItem5.Tag + ")")

    End Sub
    ''' <summary>
    ''' Only the bare indicator name is passed to AddIndicator, so no period is fixed and this
    ''' handler chooses no chart area.
    ''' </summary>
    Private Sub SimpleMAToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SimpleMAToolStripMenuItem.Click
        m_ActiveChartControl.TickerChartChartControl1.AddIndicator("SimpleMovingAverage")
    End Sub

    Private Sub ExponentialMAToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExponentialMAToolStripMenuItem.Click
        ' The EMA expressions use a lowercase "period:=", while the SMA handlers above use
        ' "Period:=". AddOtherIndicator lowercases only the SMA form when it builds usage keys.
        m_ActiveChartControl.TickerChartChartControl1.AddIndicatorOnMainArea("ExponentialMovingAverage(period:=" + ExponentialMAToolStripMenuItem.Tag + ")")
    End Sub
    Private Sub ExponentialMAToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExponentialMAToolStripMenuItem1.Click
        m_ActiveChartControl.TickerChartChartControl1.AddIndicatorOnMainArea("ExponentialMovingAverage(period:=" + ExponentialMAToolStripMenuItem1.Tag + ")")
    End Sub
    Private Sub ExponentialMAToolStripMenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExponentialMAToolStripMenuItem2.Click
        m_ActiveChartControl.TickerChartChartControl1.AddIndicatorOnMainArea("ExponentialMovingAverage(period:=" + ExponentialMAToolStripMenuItem2.Tag + ")")
    End Sub
    Private Sub ExponentialMAToolStripMenuItem3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExponentialMAToolStripMenuItem3.Click
        m_ActiveChartControl.TickerChartChartControl1.AddIndicatorOnMainArea("ExponentialMovingAverage(period:=" + ExponentialMAToolStripMenuItem3.Tag + ")")
    End Sub
    Private Sub ExponentialMAToolStripMenuItem4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExponentialMAToolStripMenuItem4.Click
        m_ActiveChartControl.TickerChartChartControl1.AddIndicatorOnMainArea("ExponentialMovingAverage(period:=" + ExponentialMAToolStripMenuItem4.Tag + ")")
    End Sub
    Private Sub ExponentialMAToolStripMenuItem5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExponentialMAToolStripMenuItem5.Click
        m_ActiveChartControl.TickerChartChartControl1.AddIndicatorOnMainArea("ExponentialMovingAverage(period:=" + ExponentialMAToolStripMenuItem5.Tag + ")")
    End Sub
    Private Sub CustomExponentialMAToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CustomExponentialMAToolStripMenuItem.Click
        m_ActiveChartControl.TickerChartChartControl1.AddIndicator("ExponentialMovingAverage")
    End Sub
    Private Sub BBBollingerBandsToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BBBollingerBandsToolStripMenuItem1.Click
        ' Empty parentheses pass no arguments, so the band indicators are added with whatever
        ' settings the chart control applies by itself.
        m_ActiveChartControl.TickerChartChartControl1.AddIndicatorOnMainArea("BollingerBands()")
    End Sub
    Private Sub ENVEnvelopsTradingBandsToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ENVEnvelopsTradingBandsToolStripMenuItem1.Click
        m_ActiveChartControl.TickerChartChartControl1.AddIndicatorOnMainArea("Envelope()")
    End Sub

    Private Sub SARStopAndReverseToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SARStopAndReverseToolStripMenuItem.Click
        ' This name has no parentheses, unlike the others. IsOnMainArea accepts both forms because
        ' it cuts at "(" only when one is present.
        m_ActiveChartControl.TickerChartChartControl1.AddIndicatorOnMainArea("ParabolicSar")
    End Sub

    Private Sub MACDMovingAveragesDivergenceConvergenceToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MACDMovingAveragesDivergenceConvergenceToolStripMenuItem.Click
        ' MACD, RSI, MFI and Volume go to a new area, which matches IsOnMainArea returning False
        ' for these names.
        m_ActiveChartControl.TickerChartChartControl1.AddIndicatorOnNewArea("MACD()")
    End Sub
    Private Sub RSIRelativeStringthIndexToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RSIRelativeStringthIndexToolStripMenuItem.Click
        m_ActiveChartControl.TickerChartChartControl1.AddIndicatorOnNewArea("RelativeStrengthIndex()")
    End Sub
    Private Sub MFIMoneyFlowToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MFIMoneyFlowToolStripMenuItem1.Click
        m_ActiveChartControl.TickerChartChartControl1.AddIndicatorOnNewArea("MoneyFlowIndex()")
    End Sub
    Private Sub VOLVolumeViewToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles VOLVolumeViewToolStripMenuItem1.Click
        m_ActiveChartControl.TickerChartChartControl1.AddIndicatorOnNewArea("Volume()")
    End Sub

    Private Sub tsmiIchimokuKinkoHyo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiIchimokuKinkoHyo.Click
        m_ActiveChartControl.TickerChartChartControl1.AddIndicatorOnMainArea("IchimokuKinkoHyo()")
    End Sub


    ''' <summary>
    ''' The window is expanded before it is docked. English ("en") docks it on the right and every other
    ''' language on the left, matching the layout rule used in CreateGroupBox.
    ''' </summary>
    Private Sub OtherIndicatorsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OtherIndicatorsToolStripMenuItem.Click
        Try
            dockIndicators.Collapsed = False

            If cls_Globals.language = "en" Then
                dockIndicators.OpenDocked(ContainerDockLocation.Right)
            Else
                dockIndicators.OpenDocked(ContainerDockLocation.Left)
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub


    ''' <summary>
    ''' Every call adds a button to toolStripIndicators. An empty indicatorName still adds one, but
    ''' it gets no image, no click handler and no usage entry. A default_usage of -1 skips usage
    ''' registration for a named button.
    ''' </summary>
    Private Sub AddOtherIndicator(ByVal indicatorName As String, ByVal param As String, ByRef img As Image, Optional ByVal default_usage As Double = 0)

        Try
            Dim tsb As New ToolStripButton

            tsb.Text = indicatorName
            ' The Tag keeps the expression exactly as given, because the capitalisation change
            ' below alters only the local copy of param.
            tsb.Tag = param
            toolStripIndicators.Items.Add(tsb)

            If indicatorName <> "" Then
                tsb.Image = img
                tsb.ImageScaling = ToolStripItemImageScaling.None
                AddHandler tsb.Click, AddressOf myTSB_Click

                If default_usage <> -1 Then
                    If param.StartsWith("SimpleMovingAverage(Period:=") Then
                        ' param is ByVal, so this rewrite affects only the usage key. For example,
                        ' name "SMA 20" with "SimpleMovingAverage(Period:=20)" registers the key
                        ' "SMA 20$SimpleMovingAverage(period:=20)".
                        param = param.Replace("SimpleMovingAverage(Period:=", "SimpleMovingAverage(period:=")
                    End If
                    ' The "$" separator joins the display name and the expression. myTSB_Click and
                    ' Any_Indic_Click build their keys in the same pattern.
                    IndicatorsUsage.Add(indicatorName + "$" + param, default_usage)
                End If

            End If


        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub
    ''' <summary>
    ''' The name is uppercased, "DISPLAYNAME=" is removed, and everything from the first "(" onward
    ''' is dropped; the rest is then matched against a fixed list. "SimpleMovingAverage(period:=20)"
    ''' reduces to "SIMPLEMOVINGAVERAGE" and returns True, while "MACD()" reduces to "MACD" and
    ''' returns False. If an exception is logged, the function falls through and returns False.
    ''' </summary>
    Private Function IsOnMainArea(ByVal indicatorName As String) As Boolean

        Try
            indicatorName = UCase(indicatorName)

            ' The removal runs before the cut at "(", so a "DisplayName=" marker anywhere ahead of
            ' the parenthesis does not stop the match.
            indicatorName = indicatorName.Replace("DISPLAYNAME=", "")

            If indicatorName.IndexOf("(") <> -1 Then
                indicatorName = indicatorName.Substring(0, indicatorName.IndexOf("("))
            End If

            Select Case indicatorName
                Case "SimpleMovingAverage".ToUpper
                    Return True
                Case "ExponentialMovingAverage".ToUpper
                    Return True
                Case "RibbonExponentialMovingAverage".ToUpper
                    Return True
                Case "DoubleExponentialMovingAverage".ToUpper
                    Return True
                Case "TripleExponentialMovingAverage".ToUpper
                    Return True
                Case "CustomMa".ToUpper
                    Return True
                Case "BollingerBands".ToUpper
                    Return True
                Case "ParabolicSar".ToUpper
                    Return True
                Case "IchimokuKinkoHyo".ToUpper

                    Return True
                Case "TrendPoints".ToUpper
                    Return True
                Case "Highs".ToUpper
                    Return True
                Case "Lows".ToUpper
                    Return True
                Case "Support".ToUpper
                    Return True
                Case "FirstSupport".ToUpper
                    Return True
                Case "SecondSupport".ToUpper
                    Return True
                Case "NConsecSupports".ToUpper
                    Return True
                Case "Pivot".ToUpper
                    Return True
                Case "Resistance".ToUpper
                    Return True
                Case "FirstResistance".ToUpper
                    Return True
                Case "SecondResistance".ToUpper
                    Return True
                Case "NConsecRes".ToUpper
                    Return True
                Case "Trend".ToUpper
                    Return True
                Case "Figure".ToUpper
                    Return True
                Case "BreakLine".ToUpper
                    Return True
                ' Any name not listed above is routed to a new area by Any_Indic_Click.
                Case Else
                    Return False
            End Select
        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Function

    ''' <summary>
    ''' This method has no Handles clause, so it runs only where it is attached with AddHandler.
    ''' sender is read late-bound, so it must expose Text and Tag.
    ''' </summary>
    Private Sub Any_Indic_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The usage count is recorded before the null check below, so a click is counted even
            ' when no chart is open.
            IndicatorsUsage.AddSmallClick(sender.Text & "$" & sender.Tag, 0)

            ' This is the only handler here that tolerates having no active chart; it simply
            ' returns.
            If m_ActiveChartControl Is Nothing Then Exit Sub

            If IsOnMainArea(sender.Tag.ToString) Then
                m_ActiveChartControl.TickerChartChartControl1.AddIndicatorOnMainArea(sender.Tag.ToString)
            Else
                m_ActiveChartControl.TickerChartChartControl1.AddIndicatorOnNewArea(sender.Tag.ToString)
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' The Tag expression goes to AddIndicator unchanged. Unlike Any_Indic_Click, this handler does
    ''' not choose between the main area and a new area.
    ''' </summary>
    Private Sub myTSB_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            m_ActiveChartControl.TickerChartChartControl1.AddIndicator(CStr(CType(sender, ToolStripButton).Tag))

            ' Only named buttons count. Each click is saved immediately with SaveData rather than
            ' batched.
            If sender.Text.ToString <> "" Then
                IndicatorsUsage.AddClick(sender.Text.ToString + "$" + sender.Tag.ToString, 0)
                IndicatorsUsage.SaveData()
            End If


        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub
#End Region

#Region "Tools"

    ''' <summary>
    ''' The new group box is added to myPanel and returned. If creation fails, the error is logged
    ''' and a plain GroupBox that belongs to no panel is returned, so callers never receive Nothing.
    ''' The ByRef arguments are read but never reassigned.
    ''' </summary>
    Private Function CreateGroupBox(ByRef myPanel As Panel, ByVal text As String, ByRef groupBoxlocation As Point, ByRef groupBoxSize As Size) As GroupBox

        Try
            Dim NewGroupBox As New cntl_GroupBoxEx
            NewGroupBox.Text = text
            NewGroupBox.Location = groupBoxlocation
            NewGroupBox.Size = groupBoxSize
            ' Only non-English layouts are set to left-to-right and mirrored. English keeps the
            ' designer's settings.
            If cls_Globals.language <> "en" Then
                NewGroupBox.RightToLeft = Windows.Forms.RightToLeft.No
                NewGroupBox.Mirrored = True
            End If

            myPanel.Controls.Add(NewGroupBox)
            Return NewGroupBox
        Catch ex As Exception
            ErrorLog(ex)
        End Try
        Return New GroupBox

    End Function


    ''' <summary>
    ''' Creates a 25x25 flat button with a tooltip and an image, attaches myHandler, and adds the
    ''' button to myGroupBox. Any failure is logged and no button is added.
    ''' </summary>
    Private Sub CreateButton(ByRef myGroupBox As GroupBox, ByVal toolTipText As String, ByRef imageKeyName As Bitmap, ByRef location As Point, ByRef myHandler As EventHandler, Optional ByVal usage_default As Integer = 0)

        Try
            Dim myButton As New Button
            ToolTip2.SetToolTip(myButton, toolTipText)
            myButton.FlatStyle = Windows.Forms.FlatStyle.Flat
            myButton.FlatAppearance.BorderSize = 1
            myButton.Image = imageKeyName
            myButton.Location = location
            myButton.Size = New Size(25, 25)
            ' The Tag comes from the handler's method name, so a handler named RSI_Click gives the
            ' button a Tag of "RSI".
            myButton.Tag = myHandler.Method.Name.Replace("_Click", "")
            AddHandler myButton.Click, myHandler
            myGroupBox.Controls.Add(myButton)
        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub


#End Region

#Region "Volume + Dat Info + Equity Flow"

    Private Sub TSP_Volume_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSP_Volume.Click
        Try

            ' The check state is flipped by hand here, and its new value then drives the chart's
            ' volume overlay, so the button and the chart stay in step.
            TSP_Volume.Checked = Not TSP_Volume.Checked

            m_ActiveChartControl.TickerChartChartControl1.ShowOverlayVolume = TSP_Volume.Checked
        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub

    Private Sub TSB_DataEditor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_DataBox.Click
        Try
            ' The toolbar button reuses the menu handler, so both entry points behave the same.
            ' The button is passed on as sender.
            DataBoxToolStripMenuItem_Click(sender, e)

        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub

    Private Sub TSB_ChartValues_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_ChartValues.Click
        Try
            ChartValuesToolStripMenuItem_Click(sender, e)

        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub

#End Region

#Region "Update UI"
    ''' <summary>
    ''' This delegates to the menu command for updating data over the internet, so the toolbar and
    ''' the menu share one code path.
    ''' </summary>
    Private Sub TSB_UpdateViaInternet_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_UpdateViaInternet.Click
        Try
            TSMI_UpdateDataViaInternet_Click(sender, e)
        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub

#End Region

#Region "Init"

    ''' <summary>
    ''' Returns True when the two values differ by less than 150. For example, 100 and 249 give
    ''' True, while 100 and 250 fail the test 100 &gt; 100 and give False.
    ''' </summary>
    Private Function IsClose(ByVal c1 As Integer, ByVal c2 As Integer) As Boolean
        Return c1 < c2 + 150 And c1 > c2 - 150
    End Function
    ''' <summary>
    ''' Colors count as close only when the red, green and blue channels each pass the integer test.
    ''' Alpha is ignored, and every comparison is evaluated because And does not short-circuit.
    ''' </summary>
    Private Function IsClose(ByVal c1 As Color, ByVal c2 As Color) As Boolean
        Return IsClose(c1.R, c2.R) And IsClose(c1.G, c2.G) And IsClose(c1.B, c2.B)
    End Function

#End Region

End Class
