' Wraps a private NativeHttpRequest that fetches pages through HttpWebRequest and downloads files
' through WebClient, and re-raises that object's events to callers of cls_Download. Each
' GetPageContent or DownloadFile call replaces the nativeHttp field with a fresh instance, so
' cancelling and event forwarding apply only to the latest request. Proxy settings from
' cls_Globals.RegistryManger are applied to each request before it is sent. Failures are logged
' through cls_Globals.ErrorLog and signalled by ErrorOccured or a fallback return value, not
' thrown to the caller.
Option Strict Off
Option Explicit On

Imports System.Text
Imports System.Net
Imports System.ComponentModel
Imports System.IO
Imports System.IO.Compression
Imports System.Threading
Public Class cls_Download

#Region "Events"
    Public Delegate Sub StatusChangedEventHandler(ByVal statusText As String)
    Event StatusChanged As StatusChangedEventHandler

    ''' <summary>
    ''' Arguments are the percentage, the bytes received so far and the total size as computed in
    ''' wc_DownloadProgressChanged.
    ''' </summary>
    Public Delegate Sub DownloadingProgressEventHandler(ByVal downloadingPercent As Integer, ByVal porcessedSize As Integer, ByVal fileSize As Integer)
    Event DownloadingProgress As DownloadingProgressEventHandler

    Public Delegate Sub ErrorOccuredEventHandler()
    Event ErrorOccured As ErrorOccuredEventHandler

    Public Delegate Sub RequestCancelledEventHandler()
    Event RequestCancelled As RequestCancelledEventHandler

    Public Delegate Sub CompletedEventHandler()
    Event Completed As CompletedEventHandler
#End Region
    ''' <summary>
    ''' Being WithEvents, assigning a new instance moves the Handles bindings to it, so events from
    ''' an earlier instance are no longer forwarded.
    ''' </summary>
    Private WithEvents nativeHttp As NativeHttpRequest
   
    ''' <summary>
    ''' Does nothing before any request has been made; otherwise it only reaches the most recent
    ''' NativeHttpRequest.
    ''' </summary>
    Public Sub CancelRequest()
        Try
            If Not nativeHttp Is Nothing Then
                nativeHttp.CancelRequest()
            End If
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' A failure inside the nested fetch returns an empty string and raises ErrorOccured; "No
    ''' Report Found." is returned only when an exception escapes to this level.
    ''' </summary>
    Public Function GetPageContent(ByVal url As String) As String
        Try
            nativeHttp = New NativeHttpRequest
            Return nativeHttp.GetPageContent(url)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
        Return "No Report Found."
    End Function
    ''' <summary>
    ''' With isAsync the call returns once the transfer starts and the end is reported by Completed;
    ''' the synchronous path returns after the file is written and does not raise Completed.
    ''' </summary>
    Public Sub DownloadFile(ByVal sourceURL As String, ByVal destURL As String, ByVal isAsync As Boolean)
        Try
            nativeHttp = New NativeHttpRequest
            If isAsync Then
                nativeHttp.DownloadFileAsync(sourceURL, destURL)
            Else
                nativeHttp.DownloadFile(sourceURL, destURL)
            End If
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub HttpCompleted() Handles nativeHttp.Completed
        Try
            RaiseEvent Completed()
            
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub HttpDownloadingProgress(ByVal downloadingPercent As Integer, ByVal porcessedSize As Integer, ByVal fileSize As Integer) Handles nativeHttp.DownloadingProgress
        Try
            RaiseEvent DownloadingProgress(downloadingPercent, porcessedSize, fileSize)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub HttpStatusChanged(ByVal statusText As String) Handles nativeHttp.StatusChanged
        Try
            RaiseEvent StatusChanged(statusText)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub HttpErrorOccured() Handles nativeHttp.ErrorOccured
        Try
            RaiseEvent ErrorOccured()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub HttpERequestCancelled() Handles nativeHttp.RequestCancelled
        Try
            RaiseEvent RequestCancelled()
            ' Pumps pending window messages so UI changes made by RequestCancelled listeners are
            ' processed before control returns to the caller of CancelRequest.
            Application.DoEvents()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    Private Class NativeHttpRequest

        Public Delegate Sub CompletedEventHandler()
        Event Completed As CompletedEventHandler

        Public Delegate Sub DownloadingProgressEventHandler(ByVal downloadingPercent As Integer, ByVal porcessedSize As Integer, ByVal fileSize As Integer)
        Event DownloadingProgress As DownloadingProgressEventHandler

        Public Delegate Sub StatusChangedEventHandler(ByVal statusText As String)
        Event StatusChanged As StatusChangedEventHandler

        Public Delegate Sub ErrorOccuredEventHandler()
        Event ErrorOccured As ErrorOccuredEventHandler

        Public Delegate Sub RequestCancelledEventHandler()
        Event RequestCancelled As RequestCancelledEventHandler

        ''' <summary>
        ''' Kept across progress callbacks of one download; a fresh instance per download starts it
        ''' at 0 again.
        ''' </summary>
        Dim fileSize As Long = 0


        Public Sub New()
        End Sub
        ''' <summary>
        ''' Raises RequestCancelled at once, before WebClient reports the end; the later
        ''' DownloadFileCompleted has Cancelled set, so only Completed follows. With no WebClient
        ''' created, e.g. after a page fetch, this does nothing, and exceptions here are dropped
        ''' silently.
        ''' </summary>
        Public Sub CancelRequest()
            Try
                If Not wc Is Nothing Then
                    wc.CancelAsync()
                    RaiseEvent RequestCancelled()
                    Return
                End If
            Catch ex As Exception
            End Try
        End Sub
        Public Function GetPageContent(ByVal url As String) As String
            Try
                Dim Req As System.Net.HttpWebRequest = CType(WebRequest.Create(url), HttpWebRequest)
                Req.Method = "GET"
                Req.Timeout = cls_Globals.downloadStringTimeOut
                Req.ContentType = "text/*"

                ' Advertising gzip and deflate means the body may arrive compressed; the encoding
                ' check below unwraps it.
                Req.Headers.Add("Accept-Encoding: gzip, deflate")
                Req.UserAgent = "Microsoft Internet Explorer"

                Req.ProtocolVersion = HttpVersion.Version11
                Req.KeepAlive = False
                Req.ServicePoint.Expect100Continue = False
                ' Passing the Proxy property ByRef copies the value back after the call, so a
                ' proxy built in SetProxySettings replaces the request's proxy.
                SetProxySettings(Req.Proxy)

                Dim Response As System.Net.WebResponse = Req.GetResponse
                Try

                    Dim ContentEncoding As String = Nothing
                    Dim totalStreamLength As Long = 0

                    For Each key As String In Response.Headers.Keys
                        If key.ToLower = "content-encoding" Then ContentEncoding = Response.Headers(key)
                        ' Keys are lower-cased before comparison, so the constant must be lower
                        ' case to match. The value is two numbers split by ';' and summed, e.g.
                        ' "900;100" gives 1000; a missing or unparsable pair leaves 10000000.
                        If key.ToLower = cls_Globals.TickerChartContentLengthKeyString Then
                            Dim sAry() = Split(Response.Headers(key), ";")
                            If UBound(sAry) >= 1 AndAlso (IsNumeric(sAry(0)) And IsNumeric(sAry(1))) Then
                                totalStreamLength = CLng(sAry(0)) + CLng(sAry(1))
                            End If
                            If totalStreamLength = 0 Then totalStreamLength = 10000000
                        End If
                    Next

                    Dim StreamResponse As System.IO.Stream = Response.GetResponseStream

                    ' Encodings other than gzip or deflate are read as they arrive.
                    If Not IsNothing(ContentEncoding) Then
                        If ContentEncoding.ToLower = "gzip" Then
                            StreamResponse = New GZipStream(StreamResponse, System.IO.Compression.CompressionMode.Decompress)
                        ElseIf ContentEncoding.ToLower = "deflate" Then
                            StreamResponse = New DeflateStream(StreamResponse, System.IO.Compression.CompressionMode.Decompress)
                        End If
                    End If

                    ' The body is decoded as UTF-8 whatever charset the server declares.
                    Dim Reader As New System.IO.StreamReader(StreamResponse, System.Text.Encoding.UTF8)
                    Dim Result As String = Reader.ReadToEnd
                    Reader.Close()

                    Return Result
                Finally
                    ' Runs even when reading or decoding throws, so the connection is released
                    ' before the outer Catch raises ErrorOccured.
                    Response.Close()
                End Try
            Catch ex As Exception
              cls_Globals.ErrorLog(ex)
                RaiseEvent ErrorOccured()
            End Try

            Return ""
        End Function
        ''' <summary>
        ''' Shared by both download paths; the Handles clauses below only fire for the asynchronous
        ''' one.
        ''' </summary>
        Private WithEvents wc As WebClient
        Public Sub DownloadFileAsync(ByVal sourceURL As String, ByVal destURL As String)
            Try
                RaiseEvent StatusChanged(cls_TextTranslation.ArabizingFormText("Connecting to the server..", 36))
                RaiseEvent StatusChanged(cls_TextTranslation.ArabizingFormText("Downloading started...", 37))

                RaiseEvent StatusChanged(cls_TextTranslation.ArabizingFormText("Checking connection...", 38))
                ' A new WebClient per call means the handlers below see only this download's
                ' events.
                wc = New WebClient

                ' Asks the server for uncompressed content so the bytes written to disk are the
                ' file itself.
                wc.Headers.Add("Accept-Encoding: identity")

                SetProxySettings(wc.Proxy)
                ' Any existing file is removed before the download and the target folder is
                ' created if missing, so the transfer never meets a stale file or an absent
                ' directory.
                If File.Exists(destURL) Then
                    File.Delete(destURL)
                End If
                Dim destFilInfo As New FileInfo(destURL)
                If Directory.Exists(destFilInfo.DirectoryName) = False Then Directory.CreateDirectory(destFilInfo.DirectoryName)
                ' Returns immediately; progress and the end of the transfer arrive later through
                ' the wc event handlers.
                wc.DownloadFileAsync(New Uri(sourceURL), destURL)
                ' Raised right after the transfer starts, before any bytes have arrived.
                RaiseEvent StatusChanged(cls_TextTranslation.ArabizingFormText("Installing...", 39))
            Catch ex As Exception
                cls_Globals.ErrorLog(ex)
                RaiseEvent ErrorOccured()
            End Try
        End Sub
        ''' <summary>
        ''' Blocks until the file is written; WebClient does not raise DownloadFileCompleted for
        ''' this synchronous call, so only ErrorOccured can follow.
        ''' </summary>
        Public Sub DownloadFile(ByVal sourceURL As String, ByVal destURL As String)
            Try
                wc = New WebClient

                wc.Headers.Add("Accept-Encoding: identity")

                SetProxySettings(wc.Proxy)
                If File.Exists(destURL) = True Then
                    File.Delete(destURL)
                End If
                Dim destFilInfo As New FileInfo(destURL)
                If Directory.Exists(destFilInfo.DirectoryName) = False Then Directory.CreateDirectory(destFilInfo.DirectoryName)
                wc.Headers.Add(HttpRequestHeader.KeepAlive, CStr(cls_Globals.downloadFileTimeOut))
                wc.DownloadFile(New Uri(sourceURL), destURL)
            Catch ex As Exception
                cls_Globals.ErrorLog(ex)
                RaiseEvent ErrorOccured()
            End Try

        End Sub

        ''' <summary>
        ''' ByRef lets the new WebProxy replace the caller's proxy; when no proxy server is
        ''' configured the argument is left as it was.
        ''' </summary>
        Private Sub SetProxySettings(ByRef iProxy As IWebProxy)
            Try
                If cls_Globals.RegistryManger.IUseProxyServer Then

                    ' A non-numeric port is written back as 0 in the registry settings before the
                    ' proxy is built.
                    If (Not IsNumeric(cls_Globals.RegistryManger.ProxyServerPort)) Then _
                                        cls_Globals.RegistryManger.ProxyServerPort = 0

                    Dim objIProxy As New WebProxy(cls_Globals.RegistryManger.ProxyServerName, CInt(cls_Globals.RegistryManger.ProxyServerPort))
                    objIProxy.Credentials = New NetworkCredential(cls_Globals.RegistryManger.ProxyServerUserName, cls_Globals.RegistryManger.ProxyServerPassword)
                    iProxy = objIProxy
                End If
            Catch ex As Exception
                cls_Globals.ErrorLog(ex)
            End Try
        End Sub

        Private Sub wc_DownloadFileCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs) Handles wc.DownloadFileCompleted
            Try
                ' Raised for every outcome, also after a cancel; a failed transfer raises
                ' ErrorOccured first, so listeners see the failure when Completed comes.
                If e.Error IsNot Nothing AndAlso Not e.Cancelled Then
                    cls_Globals.ErrorLog(e.Error)
                    RaiseEvent ErrorOccured()
                End If
                RaiseEvent Completed()
            Catch ex As Exception
                cls_Globals.ErrorLog(ex)
            End Try

        End Sub

        ''' <summary>
        ''' The size is taken from the custom header each time, e.g. "900;100" gives 1000, so 250
        ''' bytes received gives 25 percent. Without that header, TotalBytesToReceive is used; if
        ''' that is not positive either, the percentage is 0.
        ''' </summary>
        Private Sub wc_DownloadProgressChanged(ByVal sender As Object, ByVal e As System.Net.DownloadProgressChangedEventArgs) Handles wc.DownloadProgressChanged
            Try
                For Each key As String In wc.ResponseHeaders
                    If key.ToLower = cls_Globals.TickerChartContentLengthKeyString Then
                        Dim sAry() = Split(wc.ResponseHeaders(key), ";")
                        If UBound(sAry) >= 1 AndAlso (IsNumeric(sAry(0)) And IsNumeric(sAry(1))) Then
                            fileSize = CLng(sAry(0)) + CLng(sAry(1))
                        End If
                    End If
                Next
                If fileSize < 1 Then fileSize = e.TotalBytesToReceive
                ' With Option Strict Off the Double quotient is rounded to an Integer on
                ' assignment.
                Dim perc As Integer = If(fileSize > 0, e.BytesReceived / fileSize * 100, 0)
                ' CInt overflows when the byte counts exceed Integer range; the Catch logs it and
                ' this progress event is skipped.
                RaiseEvent DownloadingProgress(perc, CInt(e.BytesReceived), CInt(fileSize))
            Catch ex As Exception
                cls_Globals.ErrorLog(ex)
            End Try
        End Sub
    End Class
End Class
