' Loads a company's price history on a worker thread and feeds it, along with live price updates,
' into the chart control, while also reacting to chart editing events. LoadData shows a waiting
' image and replaces any running load thread with onLoadData, which fills the open, high, low,
' close, volume and date arrays from the database manager. Its Finally step invokes
' m_DelPostLoadData on the UI thread, where PostLoadData hands those arrays to the chart, hides
' the waiting image and replays live packets queued in the meantime. pushRealTimeData merges
' partial live quotes and, once every field is known, either pushes them to the chart or queues
' them, depending on directDataToChart. The remaining handlers log chart edits to the server
' logger, apply stored drawing defaults, and ask for text or image details for newly created
' drawings.
Imports System.Threading
Imports System.Globalization
Imports System.Drawing.Text
Imports ChartControl
Imports RalreVel.DataProvider
Imports ICSharpCode
Imports Newtonsoft

Partial Public Class frm_Chart
    Inherits System.Windows.Forms.Form
    Implements IChartDataSource


    ''' <summary>
    ''' Moves an OLE Automation date forward to the end of the interval bucket that contains it,
    ''' using the same arithmetic as pushRealTimeData. OneMinute returns the date unchanged after a
    ''' round trip through DateTime. Intervals not listed here, such as TwentyMinutes, fall out of
    ''' the Select and return dDate as given.
    ''' </summary>
    Private Function CorrectDateCycle(ByVal dDate As Double, ByVal interval As ChartControl.cls_Globals.EnumIntervals) As Double

        Dim dtData As DateTime
        Dim lngTime As Integer

        Try
            dtData = DateTime.FromOADate(dDate)
            lngTime = 0

            ' Worked FiveMinutes example: 10:07 minus one minute is 10:06, and 6 Mod 5 is 1, so 4
            ' minutes are added, giving 10:10. A time exactly on a boundary stays put: 10:05
            ' becomes 10:04, 4 Mod 5 is 4, and adding 1 gives 10:05. Only whole minutes are
            ' inspected, so seconds carry through unchanged.
            Select Case interval
                Case ChartControl.cls_Globals.EnumIntervals.OneMinute
                    Return dtData.ToOADate
                Case ChartControl.cls_Globals.EnumIntervals.FiveMinutes
                    dtData = dtData.AddMinutes(-1)
                    lngTime = dtData.TimeOfDay.Minutes
                    dtData = dtData.AddMinutes(5 - (lngTime Mod 5))
                    ' Adds as many milliseconds as the minute value read above, for example 6 ms
                    ' for the 10:07 case.
                    dtData = dtData.AddMilliseconds(lngTime)
                    Return dtData.ToOADate
                Case ChartControl.cls_Globals.EnumIntervals.TenMinutes
                    dtData = dtData.AddMinutes(-1)
                    lngTime = dtData.TimeOfDay.Minutes
                    dtData = dtData.AddMinutes(10 - (lngTime Mod 10))
                    dtData = dtData.AddMilliseconds(lngTime)
                    Return dtData.ToOADate
                Case ChartControl.cls_Globals.EnumIntervals.FifteenMinutes
                    dtData = dtData.AddMinutes(-1)
                    lngTime = dtData.TimeOfDay.Minutes
                    dtData = dtData.AddMinutes(15 - (lngTime Mod 15))
                    dtData = dtData.AddMilliseconds(lngTime)
                    Return dtData.ToOADate
                Case ChartControl.cls_Globals.EnumIntervals.HalfHour
                    dtData = dtData.AddMinutes(-1)
                    lngTime = dtData.TimeOfDay.Minutes
                    dtData = dtData.AddMinutes(30 - (lngTime Mod 30))
                    dtData = dtData.AddMilliseconds(lngTime)
                    Return dtData.ToOADate
                Case ChartControl.cls_Globals.EnumIntervals.Hourly
                    dtData = dtData.AddMinutes(-1)
                    lngTime = dtData.TimeOfDay.Minutes
                    ' Hourly example: 10:07 becomes 10:06, 60 minus 6 is 54, and the result is
                    ' 11:00.
                    dtData = dtData.AddMinutes(60 - (lngTime Mod 60))
                    dtData = dtData.AddMilliseconds(lngTime)
                    Return dtData.ToOADate
            End Select
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
        ' Reached both for unlisted intervals and after a logged exception, so callers always get
        ' a usable date back.
        Return dDate
    End Function

    ''' <summary>
    ''' A failed download still runs the post-load step on the UI thread. The chart is therefore
    ''' loaded with whatever the arrays hold, and the waiting image is hidden.
    ''' </summary>
    Private Sub myDownload_ErrorOccured() Handles myDownload.ErrorOccured
        Try
            Invoke(m_DelPostLoadData)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Only decides which status text to show. The percentage displayed is downloadingPercent, not
    ''' the locally computed intSize.
    ''' </summary>
    Private Sub myDownload_DownloadingProgress(ByVal downloadingPercent As Integer, ByVal porcessedSize As Integer, ByVal fileSize As Integer) Handles myDownload.DownloadingProgress
        Try
            Dim intSize As Integer = 0
            If fileSize > 0 Then
                ' VB's / operator divides as floating point before the result is rounded into the
                ' Integer, so 512 of 1024 gives 50. A fileSize of zero leaves intSize at 0, which
                ' shows the progress message.
                intSize = porcessedSize / fileSize * 100
            End If

            If intSize > 100 Then
                intSize = 100
            End If

            ' At or above 100, the "data received" text is shown. Otherwise the % placeholder in
            ' the translated text is replaced by downloadingPercent.
            If intSize >= 100 Then
                downloadingMessage = cls_TextTranslation.ArabizingFormText("data_received", 219)
            Else
                downloadingMessage = Replace(cls_TextTranslation.ArabizingFormText("receiving_data_rate%", 220), "%", downloadingPercent)
            End If
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Exceptions are swallowed here and in onHideWaitingDataImage, so a failure to show or hide
    ''' the indicator never stops the load.
    ''' </summary>
    Private Sub OnShowWaitingDataImage()
        Try
            frm_Main.Cursor = Cursors.WaitCursor
            downloadingMessage = cls_TextTranslation.ArabizingFormText("loading_data", 230)
            picWaitingData.Visible = True
            picWaitingData.BringToFront()
            ' Lets the waiting image and cursor paint before LoadData starts the worker thread.
            Application.DoEvents()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub onHideWaitingDataImage()
        Try
            frm_Main.Cursor = Cursors.Default
            picWaitingData.Visible = False
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Draws downloadingMessage inside the waiting picture, 5 pixels in from the left edge, or from
    ''' the right edge when the control is right-to-left.
    ''' </summary>
    Private Sub picWaitingData_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picWaitingData.Paint
        Try
            Dim xPos As Single = 5
            Using sf As StringFormat = New StringFormat
                If picWaitingData.RightToLeft = RightToLeft.Yes Then
                    xPos = picWaitingData.Width - xPos
                    sf.FormatFlags = StringFormatFlags.DirectionRightToLeft
                End If
                Using fnt As New Font("Tahoma", 10, FontStyle.Bold)
                    ' The text is lifted by its own measured height, so its bottom edge sits on
                    ' the top padding line. For example, a Padding.Top of 40 and a 16-pixel-high
                    ' string give yPos 24.
                    Dim yPos As Single = picWaitingData.Padding.Top - e.Graphics.MeasureString(downloadingMessage, fnt).ToSize.Height
                    e.Graphics.DrawString(downloadingMessage, fnt, Brushes.Blue, xPos, yPos, sf)
                End Using
            End Using

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub frm_Chart_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Centres the waiting picture over the chart control's client area.
        picWaitingData.Location = New Point(TickerChartChartControl1.Width / 2 - picWaitingData.Width / 2, TickerChartChartControl1.Height / 2 - picWaitingData.Height / 2)
    End Sub

    ''' <summary>
    ''' These handlers only report user chart edits to the server logger. The indicator name, or the
    ''' drawing type name with its init string, is passed as the log arguments.
    ''' </summary>
    Private Sub TickerChartChartControl1_ChartPropertiesUpdated(ByVal sender As Object, ByVal e As EventArgs) Handles TickerChartChartControl1.ChartPropertiesUpdated
        ServerLogger.Instance.SendLog(LogMessage.chartcenter_update_properties, "", "")
    End Sub
    Private Sub TickerChartChartControl1_IndicatorUpdated(ByVal sender As Object, ByVal indicatorName As String) Handles TickerChartChartControl1.IndicatorUpdated
        ServerLogger.Instance.SendLog(LogMessage.series_update_properties, indicatorName, "")
    End Sub
    Private Sub TickerChartChartControl1_IndicatorAdded(ByVal sender As Object, ByVal indicatorName As String, ByVal isMA As Boolean) Handles TickerChartChartControl1.IndicatorAdded
        If isMA Then
            ServerLogger.Instance.SendLog(LogMessage.chartcenter_add_moving_average, indicatorName, "")
        Else
            ServerLogger.Instance.SendLog(LogMessage.chartcenter_add_indicator, indicatorName, "")
        End If
    End Sub
    Private Sub TickerChartChartControl1_TechnicalDrawingAdded(ByVal sender As Object, ByVal obj As System.Type, ByVal init As String) Handles TickerChartChartControl1.TechnicalDrawingAdded
        ServerLogger.Instance.SendLog(LogMessage.chartcenter_add_technical_drawing, obj.Name, init)
    End Sub
    Private Sub TickerChartChartControl1_TechnicalDrawingUpdated(ByVal sender As Object, ByVal e As EventArgs) Handles TickerChartChartControl1.TechnicalDrawingUpdated
        ServerLogger.Instance.SendLog(LogMessage.technical_drawing_update_properties, "", "")
    End Sub

    ''' <summary>
    ''' Gives a drawing that has just started being created its stored default appearance, when
    ''' defaults exist for that object.
    ''' </summary>
    Private Sub TickerChartChartControl1_TickerChart_Object_Manager_AfterCreateStart(ByVal sender As Object, ByVal obj As RalreVel.TickerDrawing.BaseObject) Handles TickerChartChartControl1.TickerChart_Object_Manager_AfterCreateStart
        Try
            If TechnicalDrawingDefaultsManager.Instance.HasDefaults(obj) Then
                TechnicalDrawingDefaultsManager.Instance.ApplyDefaults(obj)
            End If
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Runs after a drawing has been placed. Text objects with no text get a properties window, and
    ''' image objects get a file picker. The Finally block leaves designing mode off even when an
    ''' early Exit Sub is taken.
    ''' </summary>
    Private Sub TickerChartChartControl1_TickerChart_Object_Manager_AfterCreateFinished(ByVal sender As Object, ByVal [Object] As RalreVel.TickerDrawing.BaseObject) Handles TickerChartChartControl1.TickerChart_Object_Manager_AfterCreateFinished
        Try
            If [Object] Is Nothing Then Exit Sub
            If TypeOf [Object] Is RalreVel.TickerDrawing.TickerTextBase Then
                Dim objText As RalreVel.TickerDrawing.TickerTextBase = [Object]
                ' The properties window only opens when the text is empty and the tool type in use
                ' is not a direct subclass of TickerTextBase.
                If objText.Text = "" And Not TickerChartChartControl1.ObjectManager.ObjectType.BaseType Is GetType(RalreVel.TickerDrawing.TickerTextBase) And TickerChartChartControl1.ObjectManager.ObjectType IsNot Nothing Then
                    Dim frm As New frm_TextObjectProperties(TickerChartChartControl1, [Object])
                    frm.LoadObject([Object])
                    ' Converts the chart origin to screen coordinates so the window appears just
                    ' below the object's bounding rectangle.
                    Dim ptLocation As Point = TickerChartChartControl1.ChartPointToScreen(New Point(0, 0))
                    Dim rect As RectangleF = [Object].GetMaxRect
                    frm.SetDesktopLocation(ptLocation.X + rect.X, ptLocation.Y + rect.Y + rect.Height)
                    TickerChartChartControl1.Syncronizer.ScheduleToShow(frm, TickerChartChartControl1)
                End If
            End If
            ' Image drawings are recognised by comparing the object's ToString with the translated
            ' image label.
            If ([Object].ToString = cls_TextTranslation.ArabizingDrawingText("TT_IMAGE", 222)) Then
                Dim imgObject As RalreVel.TickerDrawing.ImageObject = TickerChartChartControl1.SelectedTechnicalDrawingObject
                ' A non-zero Alpha means an image has already been assigned, so no file is asked
                ' for.
                If imgObject.Alpha <> 0 Then Exit Sub
                Dim tmpPicture As New OpenFileDialog
                With tmpPicture
                    .Filter = cls_TextTranslation.ArabizingImageFilterText
                    .FilterIndex = 1
                    .Title = cls_TextTranslation.ArabizingTitleOf_Image_File
                    .CheckFileExists = True
                    .CheckPathExists = True
                    .ValidateNames = True
                    .DereferenceLinks = True
                    .InitialDirectory = pathTickerChart
                End With
                ' OK makes the image fully opaque and loads the file. Cancelling removes the
                ' just-created drawing, so no empty image object is left on the chart.
                If tmpPicture.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    imgObject.Alpha = 255
                    imgObject.ImageFile = tmpPicture.FileName
                    TickerChartChartControl1.ChartNeedRedraw()
                Else
                    TickerChartChartControl1.RemoveTechnicalDrawingObject(imgObject)
                End If
            End If
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        Finally
            TickerChartChartControl1.ChartDesigningMode = False
        End Try
    End Sub
    Private Sub TickerChartChartControl1_TickerChart_Object_Manager_AfterSelect(ByVal sender As Object, ByVal [Object] As RalreVel.TickerDrawing.BaseObject) Handles TickerChartChartControl1.TickerChart_Object_Manager_AfterSelect
    End Sub

    ''' <summary>
    ''' Starts a fresh history load for the current company, interval and period. Any load still
    ''' running is aborted first, so only the newest load reaches PostLoadData.
    ''' </summary>
    Public Sub LoadData()
        Try
            frm_Main.DrawingToolStrip.NotifyChartChanged()
            ' Drawings are made visible again if they were hidden before the new data arrives.
            If TickerChartChartControl1.IsDrawingsHidden Then TickerChartChartControl1.ShowHideDrawings()
            If Parent IsNot Nothing Then
                Dim CompanyName As String = cls_Globals.DB_Manager.CompanyName(m_CompanyID)
                ' Names longer than 18 characters are cut to 15 characters plus "...", which keeps
                ' the tab label at 18 characters at most.
                If CompanyName.Length > 18 Then CompanyName = CompanyName.Substring(0, 15) & "..."
                CType(Parent, TD.SandDock.TabbedDocument).TabText = CompanyName & " - " & cls_TextTranslation.ArabizingInterval(m_CompanyInterval) & " , " & cls_TextTranslation.ArabizingPeriod(m_CompanyPeriod)
            End If
            OnShowWaitingDataImage()
            ' Aborting the previous worker makes its onLoadData catch ThreadAbortException, so
            ' that worker skips the post-load invoke.
            m_threadOnLoadData.Abort()
            m_threadOnLoadData = New Threading.Thread(AddressOf onLoadData)
            m_threadOnLoadData.Start()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Worker-thread body. It fetches the history and then marshals the result to the UI thread
    ''' through m_DelPostLoadData.
    ''' </summary>
    Private Sub onLoadData()
        Dim aborted As Boolean = False
        Try
            ' Arrays are emptied first, so a failed or malformed fetch hands the chart empty
            ' series rather than data from the previous company.
            ReDim m_Open(-1), m_High(-1), m_Low(-1), m_Close(-1), m_Volume(-1), m_Date(-1)
            ReDim m_rowSplit(-1)

            Dim BunchOfData As Double()() = cls_Globals.DB_Manager.GetCompanyData(m_CompanyID, m_CompanyPeriod, m_CompanyInterval, TickerChartChartControl1.AdjustedData, m_rowSplit)
            ' Exactly six arrays are expected, in the order open, high, low, close, volume, date.
            ' Any other count exits, but Finally still posts the emptied arrays.
            If BunchOfData.Length <> 6 Then Exit Sub
            m_Open = BunchOfData(0)
            m_High = BunchOfData(1)
            m_Low = BunchOfData(2)
            m_Close = BunchOfData(3)
            m_Volume = BunchOfData(4)
            m_Date = BunchOfData(5)

        Catch exThread As ThreadAbortException
            aborted = True
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        Finally
            '***post data load evevt
            Try
                ' Invoke needs a window handle, and an aborted load must not overwrite the chart.
                ' Invoke blocks this worker until PostLoadData finishes on the UI thread.
                If IsHandleCreated AndAlso Not aborted Then
                    Invoke(m_DelPostLoadData)
                End If
            Catch ex As Exception
            End Try
        End Try
    End Sub

    Private Sub PostLoadData()
        SyncLock postLoadDataObject
            Try
                ' Runs on the UI thread via Invoke. It is reached after success, failure or
                ' download error; an aborted load leaves it to the load that replaced it.
                onHideWaitingDataImage()
                ' Replaces the chart's series with the freshly loaded arrays and split rows.
                TickerChartChartControl1.HistoricalData(cls_Globals.DB_Manager.CompanyTicker(m_CompanyID), m_CompanyInterval, m_CompanyPeriod, m_Date, m_Open, m_High, m_Low, m_Close, m_Volume, m_rowSplit)

                '****check if any real-time packets, have arrived
                directDataToChart = True
                SyncLock arrListDataPackets
                    Dim tmp As DataPacket
                    ' Packets that arrived during the load are replayed in arrival order. A
                    ' failing packet is skipped so the rest still get applied.
                    For Each tmp In arrListDataPackets
                        Try
                            AddNewRealTimePacket(tmp)
                        Catch ex As Exception
                        End Try
                    Next
                    arrListDataPackets.Clear()
                End SyncLock

                RefreshDataBox()
            Catch ex As Exception
                cls_Globals.ErrorLog(ex)
            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' Clears the cached live fields, so the next packet is only built once every one of the seven
    ''' values has been supplied again.
    ''' </summary>
    Private Sub ResetRealTimeRecord()
        Try
            lastDateTime = Nothing
            lastOpen = Nothing
            lastHigh = Nothing
            lastLow = Nothing
            lastClose = Nothing
            lastVolume = Nothing
            lastAmount = Nothing
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Live quotes may arrive with only some fields set. Each non-Nothing argument overwrites its
    ''' cached value, and a packet is built from the cache only once all seven are known. Later
    ''' partial updates reuse the earlier values.
    ''' </summary>
    Public Sub pushRealTimeData(ByVal symbol As String, ByVal baseInterval As String, ByVal isIndex As Boolean, ByVal dDateTime As String, ByVal open As String, ByVal high As String, ByVal low As String, ByVal close As String, ByVal volume As String, ByVal value As String)
        SyncLock pushRealTimeDataObject
            Try
                If dDateTime IsNot Nothing Then
                    lastDateTime = dDateTime
                End If
                If open IsNot Nothing Then
                    lastOpen = open
                End If
                If high IsNot Nothing Then
                    lastHigh = high
                End If
                If low IsNot Nothing Then
                    lastLow = low
                End If
                If close IsNot Nothing Then
                    lastClose = close
                End If
                If volume IsNot Nothing Then
                    lastVolume = volume
                End If
                If value IsNot Nothing Then
                    lastAmount = value
                End If
                If lastDateTime Is Nothing OrElse lastOpen Is Nothing OrElse lastHigh Is Nothing OrElse lastLow Is Nothing OrElse lastClose Is Nothing OrElse lastVolume Is Nothing OrElse lastAmount Is Nothing Then
                Else
                    ' Date strings shorter than 8 characters are dropped. Exit Sub still releases
                    ' the SyncLock.
                    If lastDateTime.Length < 8 Then
                        Exit Sub
                    End If
                    Dim tmpDateTime As DateTime = Convert.ToDateTime(lastDateTime, System.Globalization.CultureInfo.InvariantCulture)
                    Dim tmpVolume As String = lastVolume
                    ' For index symbols, the traded value replaces share volume when the registry
                    ' setting asks for it.
                    If isIndex AndAlso cls_Globals.RegistryManger.UseValueOfSharesInCalculatingVolume Then
                        tmpVolume = lastAmount
                    End If
                    ' Only one-minute local base data is moved to the end of the chart interval's
                    ' bucket. TwentyMinutes example: 10:21 becomes 10:20, and 20 Mod 20 is 0, so
                    ' 20 minutes are added, giving 10:40. A time of 10:20 itself stays at 10:20.
                    If baseInterval = "Minutes1_Local" Then
                        Dim lngTime As Integer = 0
                        Select Case m_CompanyInterval
                            Case ChartControl.cls_Globals.EnumIntervals.FiveMinutes
                                tmpDateTime = tmpDateTime.AddMinutes(-1)
                                lngTime = tmpDateTime.TimeOfDay.Minutes
                                tmpDateTime = tmpDateTime.AddMinutes(5 - (lngTime Mod 5))
                                tmpDateTime = tmpDateTime.AddMilliseconds(lngTime)
                            Case ChartControl.cls_Globals.EnumIntervals.TenMinutes
                                tmpDateTime = tmpDateTime.AddMinutes(-1)
                                lngTime = tmpDateTime.TimeOfDay.Minutes
                                tmpDateTime = tmpDateTime.AddMinutes(10 - (lngTime Mod 10))
                                tmpDateTime = tmpDateTime.AddMilliseconds(lngTime)
                            Case ChartControl.cls_Globals.EnumIntervals.FifteenMinutes
                                tmpDateTime = tmpDateTime.AddMinutes(-1)
                                lngTime = tmpDateTime.TimeOfDay.Minutes
                                tmpDateTime = tmpDateTime.AddMinutes(15 - (lngTime Mod 15))
                                tmpDateTime = tmpDateTime.AddMilliseconds(lngTime)
                            Case ChartControl.cls_Globals.EnumIntervals.TwentyMinutes
                                tmpDateTime = tmpDateTime.AddMinutes(-1)
                                lngTime = tmpDateTime.TimeOfDay.Minutes
                                tmpDateTime = tmpDateTime.AddMinutes(20 - (lngTime Mod 20))
                                tmpDateTime = tmpDateTime.AddMilliseconds(lngTime)
                            Case ChartControl.cls_Globals.EnumIntervals.HalfHour
                                tmpDateTime = tmpDateTime.AddMinutes(-1)
                                lngTime = tmpDateTime.TimeOfDay.Minutes
                                tmpDateTime = tmpDateTime.AddMinutes(30 - (lngTime Mod 30))
                                tmpDateTime = tmpDateTime.AddMilliseconds(lngTime)
                            Case ChartControl.cls_Globals.EnumIntervals.Hourly
                                tmpDateTime = tmpDateTime.AddMinutes(-1)
                                lngTime = tmpDateTime.TimeOfDay.Minutes
                                tmpDateTime = tmpDateTime.AddMinutes(60 - (lngTime Mod 60))
                                tmpDateTime = tmpDateTime.AddMilliseconds(lngTime)
                        End Select
                    End If

                    ' Prices and volume are parsed with the invariant culture, and the last packet
                    ' argument is fixed at 0.
                    Dim dPacket As New DataPacket(symbol, Double.Parse(tmpDateTime.ToOADate), Double.Parse(lastOpen, CultureInfo.InvariantCulture), Double.Parse(lastHigh, CultureInfo.InvariantCulture), Double.Parse(lastLow, CultureInfo.InvariantCulture), Double.Parse(lastClose, CultureInfo.InvariantCulture), Double.Parse(tmpVolume, CultureInfo.InvariantCulture), 0)
                    ' Before PostLoadData has run, packets are held in arrListDataPackets so that
                    ' the history load does not overwrite them.
                    If directDataToChart Then
                        AddNewRealTimePacket(dPacket)
                    Else
                        arrListDataPackets.Add(dPacket)
                    End If

                End If
            Catch ex As Exception
                cls_Globals.ErrorLog(ex)
            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' Shared by the live push path and PostLoadData's replay. The lock keeps their chart updates
    ''' from interleaving.
    ''' </summary>
    Private Sub AddNewRealTimePacket(ByVal dPacket As DataPacket)
        SyncLock addingNewPacketObject
            Try
                TickerChartChartControl1.PushRealTimeData(dPacket.Symbol, dPacket.DoubleDate, dPacket.Open, dPacket.High, dPacket.Low, dPacket.Close, dPacket.Volume)
            Catch ex As Exception
                cls_Globals.ErrorLog(ex)
            End Try
        End SyncLock
    End Sub
End Class
