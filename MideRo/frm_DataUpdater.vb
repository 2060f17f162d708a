''' <summary>
''' Runs one data update at a time and shows its progress: "Update Metastock Data" exports the
''' database's quotes to MetaStock (cls_TickerChart_MetaStock.Update); any other title downloads the
''' new data from the data server and inserts it (cls_DataLoader), then reloads the open charts. An
''' automatic update runs without showing the window; the main window's progress bar shows it, a
''' double-click there brings the window up and Esc cancels it.
''' </summary>
Public Class frm_DataUpdater
    Inherits Form

    Public Delegate Sub DelStartProgressBarTimer()

    Private Const METASTOCK_TITLE As String = "Update Metastock Data"
    Private Shared m_Instance As frm_DataUpdater

    Private m_Owner As frm_Main
    Private m_IsMetaStock As Boolean
    Private m_IsAutoUpdate As Boolean
    Private m_OnFinished As DelStartProgressBarTimer
    Private m_Loader As cls_DataLoader
    Private m_Running As Boolean
    Private WithEvents lblStatus As New Label
    Private WithEvents pbProgress As New ProgressBar
    Private WithEvents btnCancel As New Button

    ''' <summary>
    ''' Starts an update, or brings back the one already running.
    ''' </summary>
    Public Shared Function Instance(ByVal owner As frm_Main, ByVal title As String, Optional ByVal isFullUpdate As Boolean = False, Optional ByVal isAutoUpdate As Boolean = False, Optional ByVal onFinished As DelStartProgressBarTimer = Nothing) As frm_DataUpdater
        Try
            If GetInstance() IsNot Nothing Then
                If Not isAutoUpdate Then m_Instance.Visible = True
                Return m_Instance
            End If
            m_Instance = New frm_DataUpdater(owner, title, isAutoUpdate, onFinished)
            m_Instance.Start(isFullUpdate)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
        Return m_Instance
    End Function

    ''' <summary>The update window while it exists, else Nothing.</summary>
    Public Shared Function GetInstance() As frm_DataUpdater
        If m_Instance Is Nothing OrElse m_Instance.IsDisposed Then Return Nothing
        Return m_Instance
    End Function

    Private Sub New(ByVal owner As frm_Main, ByVal title As String, ByVal isAutoUpdate As Boolean, ByVal onFinished As DelStartProgressBarTimer)
        m_Owner = owner
        m_IsMetaStock = (title = METASTOCK_TITLE)
        m_IsAutoUpdate = isAutoUpdate
        m_OnFinished = onFinished
        Text = ArabizingFormText(title, 0)
        If Text = "" Then Text = title
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(420, 110)
        lblStatus.SetBounds(12, 12, 396, 20)
        pbProgress.SetBounds(12, 38, 396, 20)
        btnCancel.SetBounds(320, 72, 88, 26)
        btnCancel.Text = "Cancel"
        Controls.AddRange(New Control() {lblStatus, pbProgress, btnCancel})
        CreateHandle()
    End Sub

    Private Sub Start(ByVal isFullUpdate As Boolean)
        m_Running = True
        m_Owner.ToolStripProgressBar1.Value = 0
        m_Owner.ToolStripProgressBar1.Visible = True
        If Not m_IsAutoUpdate Then Show(m_Owner)
        If m_IsMetaStock Then
            cls_Globals.MetaStockManager.Update(isFullUpdate, Me, AddressOf OnStatusChanged, AddressOf OnRequestCancelled, AddressOf OnErrorOccured, AddressOf OnProcessingProgress, AddressOf OnMetaStockCompleted)
        Else
            m_Loader = New cls_DataLoader(Me, AddressOf OnStatusChanged, AddressOf OnRequestCancelled, AddressOf OnErrorOccured, AddressOf OnDownloadingProgress, AddressOf OnProcessingProgress, AddressOf OnCompleted, AddressOf OnStatusChanged)
            m_Loader.DownloadSocketFile()
        End If
    End Sub

    Public Sub CancelRequest()
        Try
            If Not m_Running Then Return
            If m_IsMetaStock Then
                cls_Globals.MetaStockManager.CancelRequest()
            ElseIf m_Loader IsNot Nothing Then
                m_Loader.CancelRequest()
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub OnStatusChanged(ByVal statusText As String)
        lblStatus.Text = statusText
    End Sub

    Private Sub OnDownloadingProgress(ByVal downloadingPercent As Integer, ByVal porcessedSize As Integer, ByVal fileSize As Integer)
        ShowProgress(downloadingPercent)
    End Sub

    Private Sub OnProcessingProgress(ByVal processingPercent As Integer)
        ShowProgress(processingPercent)
    End Sub

    Private Sub ShowProgress(ByVal percent As Integer)
        percent = Math.Max(0, Math.Min(100, percent))
        pbProgress.Value = percent
        m_Owner.ToolStripProgressBar1.Value = percent
    End Sub

    Private Sub OnCompleted(ByVal completedMessage As String, ByRef arrMessages As ArrayList, ByRef arrSqls As ArrayList, ByRef arrCommands As ArrayList)
        Finish(completedMessage)
        m_Owner.LoadChart("TSMI_UpdateDataViaInternet_Click")
    End Sub

    Private Sub OnMetaStockCompleted(ByVal message As String)
        Finish(message)
    End Sub

    Private Sub OnRequestCancelled()
        Finish(ArabizingFormText("Cancelled", 0))
    End Sub

    Private Sub OnErrorOccured(ByVal errorText As String)
        Finish(errorText)
    End Sub

    ''' <summary>Shows the outcome; the main window hides its progress bar a little later.</summary>
    Private Sub Finish(ByVal message As String)
        Try
            m_Running = False
            lblStatus.Text = message
            ShowProgress(100)
            btnCancel.Text = "Close"
            If m_OnFinished IsNot Nothing Then m_OnFinished.Invoke()
            If m_IsAutoUpdate AndAlso Not Visible Then Close()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        If m_Running Then CancelRequest() Else Close()
    End Sub

    Private Sub frm_DataUpdater_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' While the update runs, closing only hides the window; the main window's bar still shows it.
        If m_Running AndAlso e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Visible = False
        End If
    End Sub

End Class
