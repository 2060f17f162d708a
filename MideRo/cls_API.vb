Imports System.Xml.Serialization

Public Class cls_serializableFont
    Public familyName As String
    Public emSize As Single
    Public emStyle As Integer

    Public Sub New()

    End Sub

    Public Sub New(ByVal myFont As Font)
        Try
            Me.familyName = myFont.FontFamily.GetName(0).ToString
            Me.emSize = myFont.Size
            ' The style is stored as an Integer so it serializes as a number; the Font property
            ' casts it back.
            Me.emStyle = myFont.Style
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The font is kept out of the XML; the three public fields carry its data.
    ''' </summary>
    <XmlIgnoreAttribute()> _
    Public ReadOnly Property Font() As Font
        Get
            Try
                ' A default-constructed or partly filled instance yields Nothing instead of
                ' throwing.
                If Me.familyName Is Nothing Or Me.emSize = 0 Then Return Nothing
                Return New Font(Me.familyName, Me.emSize, CType(Me.emStyle, FontStyle))
            Catch ex As Exception
                cls_Globals.ErrorLog(ex)
            End Try
            Return Nothing
        End Get
    End Property
End Class

Public Class cls_TcpClient
    Private m_Host As String, m_Port As Integer
    Private m_TcpClient As New System.Net.Sockets.TcpClient
    Public Event DataReceived(data As String)
    Public Event ConnectionAbort()

    ''' <summary>
    ''' ReadCallback clears this flag whenever data arrives, and the IsIdle loop sets it again at
    ''' the start of each 10-second window. If the server sends nothing for a whole window, the link
    ''' is rebuilt.
    ''' </summary>
    Private m_IsIdle As Boolean = False 'for keeping connection alive to ticker chart server. If idle more than 10sec a reconnect will be performed 

    Private residualMsg As New System.Text.StringBuilder
    Private startIndex As Integer = 0

    Sub New()
        Try
            ' This loop runs for the object's whole lifetime; nothing stops it.
            Dim idleThread As New Threading.Thread(AddressOf IsIdle) 'check if client server mode is still alive
            idleThread.IsBackground = True
            idleThread.Start()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub IsIdle()
        While True
            Try
                m_IsIdle = True
                Threading.Thread.Sleep(10000)
                If m_IsIdle = True Then 'means no data has been received and it is idle
                    m_IsIdle = False
                    Reconnect() 'reconnect 
                End If
            Catch ex As Exception
                cls_Globals.ErrorLog(ex)
            End Try
        End While
    End Sub

    ''' <summary>
    ''' Connects to remote host Async
    ''' </summary>
    ''' <param name="host"></param>
    ''' <param name="port"></param>
    Public Sub Connect(host As String, port As Integer)
        Try
            m_Port = port
            m_Host = host

            'already connected
            If (Not m_TcpClient Is Nothing) AndAlso m_TcpClient.Connected Then Return
            'Initialize new instance
            m_TcpClient = New System.Net.Sockets.TcpClient()
            m_TcpClient.BeginConnect(m_Host, m_Port, New AsyncCallback(AddressOf ConnectCallback), Nothing)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Disconnects from server
    ''' </summary>
    Public Sub Disconnect()
        Try
            If (m_TcpClient Is Nothing) Then Return
            m_TcpClient.GetStream().Close()
            m_TcpClient.Close()
            m_TcpClient = Nothing
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    'reconnect command
    Public Sub Reconnect()
        Try
            Disconnect()
            RaiseEvent ConnectionAbort()
            IsTickerChartLiveRunning()
            Threading.Thread.Sleep(3000)
            Connect(m_Host, m_Port)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    'make sure LIVE MODE is running on server terminal 
    Private Function IsTickerChartLiveRunning() As Boolean
        Try
            Dim createdNew As Boolean
            ' createdNew is True only when no other process holds this name, i.e. the server
            ' terminal is not running. In that case the whole process exits unless
            ' waitCompactRepair is set.
            Dim managerMutex As New Threading.Mutex(True, "Global\BELNEREN_TICKER_CHART3_SERVER", createdNew)
            ' Named mutexes are not shared between processes under Mono, where the terminal's can't be seen: the client
            ' keeps trying to reconnect there instead.
            If createdNew = True And cls_Globals.waitCompactRepair = False And Type.GetType("Mono.Runtime") Is Nothing Then Environment.Exit(0)
            managerMutex.Close()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
        ' Always returns False; the check works only through its side effect.
        Return False
    End Function

    Private Sub ConnectCallback(result As IAsyncResult)
        Try
            'End connect successfully
            m_TcpClient.EndConnect(result)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

        Try
            'starts waiting for data
            ' A failed connect is tried again by the idle check (IsIdle): a reconnect from here started one more
            ' endless chain of attempts at every idle check while the server stayed away.
            If Not m_TcpClient.Connected Then Return
            Dim stream As System.Net.Sockets.NetworkStream = m_TcpClient.GetStream()
            ' The VB array bound is the upper index, so this allocates ReceiveBufferSize + 1 bytes
            ' (e.g. 8192 gives 8193).
            Dim buffer As Byte() = New Byte(m_TcpClient.ReceiveBufferSize) {}
            stream.BeginRead(buffer, 0, buffer.Length, New AsyncCallback(AddressOf ReadCallback), buffer)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
            'if error, try reconnect
            Reconnect()
        End Try
    End Sub

    Public Sub SendMessage(cmd As String, cmdID As String, ParamArray values As String())
        Try
            'Encode our message object as JSON
            Dim msg As String = EncodeMsg(cmd, cmdID, values)
            'Write the message to the remote host
            Write(msg)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub Write(data As String)
        Try
            Dim bytes() As Byte = System.Text.Encoding.UTF8.GetBytes(data)
            Dim stream As System.Net.Sockets.NetworkStream = m_TcpClient.GetStream()
            ' The client in use at write time is passed as state, so WriteCallback ends the write
            ' on that socket even if m_TcpClient has since been replaced.
            stream.BeginWrite(bytes, 0, bytes.Length, New AsyncCallback(AddressOf WriteCallback), m_TcpClient)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
            Reconnect()
        End Try
    End Sub

    Private Sub WriteCallback(result As IAsyncResult)
        Try
            Dim client As System.Net.Sockets.TcpClient = DirectCast(result.AsyncState, System.Net.Sockets.TcpClient)
            If client Is Nothing Then Return
            Dim stream As System.Net.Sockets.NetworkStream = client.GetStream()
            stream.EndWrite(result)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub ReadCallback(result As IAsyncResult)
        Try
            Dim buffer As Byte()
            Dim data As String
            Dim stream As System.Net.Sockets.NetworkStream
            Dim byteLen As Integer
            Try
                stream = m_TcpClient.GetStream()
                byteLen = stream.EndRead(result)
            Catch exE As Exception
                ' No new read is posted after a failure; the idle watchdog brings the link back.
                Return
            End Try

            'No bytes were read since the last read so we lost connection
            If byteLen = 0 Then Return 'At this point the connection is considered abort, however there is NO need to raise abort event, only stop reading

            buffer = DirectCast(result.AsyncState, Byte())

            'Get the new data and raise data event
            data = System.Text.Encoding.UTF8.GetString(buffer, 0, byteLen)
            m_IsIdle = False
            DecodeMsg(data)

            'Start reading again
            stream.BeginRead(buffer, 0, buffer.Length, New AsyncCallback(AddressOf ReadCallback), buffer)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub

    Private Function EncodeMsg(cmd As String, cmdID As String, ParamArray values As String()) As String
        Try
            'JSON encode
            Dim valueStr As String

            ' Only CRLF pairs are removed, so one message stays on one line.
            cmd = Replace(cmd, vbNewLine, "")
            cmdID = Replace(cmdID, vbNewLine, "")

            Dim sb As New System.Text.StringBuilder
            For Each v As String In values
                sb.Append(Replace(v, vbNewLine, "")).Append("|")
            Next
            valueStr = sb.ToString
            If valueStr.Length > 0 Then valueStr = valueStr.Remove(valueStr.Length - 1, 1)


            ' The doubled braces are literal braces in String.Format.
            Return String.Format("{{""cmd"":""{0}"", ""cmdID"":""{1}"", ""data"":""{2}""}}", cmd, cmdID, valueStr)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
        Return ""
    End Function

    Private Sub DecodeMsg(msg As String)
        Try
            residualMsg.Append(msg)
            Dim delimitor As String = "ZQ&S>:|^SOR" 'charactor used to distinctin each message

            'MSG LOOP: As the threads are non-blocking, its possible more than 1 message may exist in the buffer
            Dim firstIndex As Integer = -1
            ' The search resumes where the last unmatched search stopped, so old text is not
            ' scanned again.
            firstIndex = IndexOf(residualMsg, "OR>:|^SZQ&S", startIndex)
            If firstIndex < 0 Then 'didn't find it, look for 1 key left just to be safe
                ' This backs off by one delimiter length so that a delimiter split across two
                ' reads is still found. For example, a buffer of 20 characters and a delimiter of
                ' 11 characters resume at index 8.
                startIndex = residualMsg.Length - 1 - delimitor.Length 'back 1 space behind current position
                If startIndex < 0 Then startIndex = 0

            Else
                startIndex = 0
            End If

            Do While firstIndex > -1
                Dim firstMsg As String = residualMsg.ToString(0, firstIndex + 11)
                residualMsg = residualMsg.Remove(0, firstIndex + 11)

                If firstMsg.Length >= 10 Then 'This in here just to get rid of invalid small input which are the position markers
                    If firstMsg.StartsWith(delimitor) = False Then Continue Do
                    If firstMsg.EndsWith("OR>:|^SZQ&S") = False Then Continue Do
                    firstMsg = firstMsg.Substring(11) 'Remove the 1st delimitor part
                    firstMsg = firstMsg.Substring(0, firstMsg.Length - 11) 'Remove the 2nd delimitor part

                    ' This runs on the socket callback thread, not the UI thread, so handlers that
                    ' touch Windows Forms controls must marshal with Invoke.
                    RaiseEvent DataReceived(firstMsg)

                    firstIndex = IndexOf(residualMsg, "OR>:|^SZQ&S", 0)  'Look for the next delimitor
                End If
            Loop
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Function IndexOf(sb As System.Text.StringBuilder, value As String, startIndex As Integer) As Integer
        Try
            Dim sLen As Integer = value.Length
            ' This is the count of positions where the value still fits. A buffer of 20 characters
            ' and a value of 11 characters check i from 0 to 9. A startIndex beyond that returns
            ' -1.
            Dim maxSearchLen As Integer = sb.Length - sLen + 1

            For i As Integer = startIndex To maxSearchLen - 1
                If sb(i) = value(0) Then
                    ' first letter matches - is full text there?
                    Dim found As Boolean = True
                    Dim cursor As Integer = 1
                    while cursor < sLen AndAlso found
                        If sb(i + cursor) <> value(cursor) then found = False
                        cursor += 1
                    end while
                    If found = True  Then Return i ' All chars are in sequence
                End If
            Next
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
        Return -1 ' Not found.
    End Function
End Class
