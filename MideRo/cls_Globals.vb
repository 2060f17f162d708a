' Holds application-wide shared settings (data and security file names, local folders under the
' startup path, server URLs and timeouts), shared references to the main window and managers, and
' a set of static helpers. ErrorLog is the common error sink. Several helpers catch their
' exceptions and pass them to it; it appends to ErrorLog.txt in the startup folder and forwards to
' ServerLogger when one is set. The other helpers cover character recoding, number formatting,
' point distance, JSON to and from dictionaries, a ping check, and ZIP/TAR extraction that keeps
' every entry inside the target folder through ResolveEntryPath. Nested classes wrap a
' StreamWriter or StreamReader as a TextWriter or TextReader, and provide circle point math.
Imports System.IO
Imports System.Management
Imports System.Net.NetworkInformation
Imports System.Runtime.InteropServices
Imports System.Xml
Imports ICSharpCode.SharpZipLib.Core
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Tar
Imports Newtonsoft.Json
Imports SOLTATRO.PrivateFunctions
''' <summary>
''' Every member is Shared, including the Declare statements, which are implicitly so, so the class
''' is used without creating an instance.
''' </summary>
Public Class cls_Globals
    ''' <summary>
    ''' P/Invoke to the ANSI SendMessage entry point in user32; lParam is passed as a raw pointer,
    ''' so the caller must supply memory that suits the message sent.
    ''' </summary>
    Public Declare Function SendMessage Lib "user32.dll" Alias "SendMessageA" (ByVal hWnd As IntPtr, ByVal wMsg As Int32, ByVal wParam As Int32, ByVal lParam As IntPtr) As IntPtr
    ''' <summary>
    ''' Win32 call that attaches this process to the console of the given process; it returns False
    ''' when the attach fails.
    ''' </summary>
    Public Declare Function AttachConsole Lib "Kernel32.dll" (ByVal processId As Integer) As Boolean
    Friend Shared dataFileName As String = "tickerChartTrend.sdf"
    Friend Shared securityFileName As String = "SecurityTT.dat"
    Friend Shared dbUserName As String = "Admin"
    Friend Shared dbPassword As String = ""
    ''' <summary>
    ''' Base folder for every local path below; it is read once when the type initializes, so
    ''' changing it later does not move the derived paths.
    ''' </summary>
    Friend Shared pathTickerChart As String = Application.StartupPath
    ''' <summary>
    ''' Built once at type initialization from the four fields above. VB runs shared initializers in
    ''' declaration order, so those fields must stay above this one, and later changes to them do
    ''' not alter this string.
    ''' </summary>
    Friend Shared connectionString As String = "data source = " + dataFileName + ";" + _
            "persist security info = " + securityFileName + ";" + _
            "user id =" + dbUserName + ";" + _
            "password = " + dbPassword + ";"

    ''' <summary>
    ''' Like the other local paths, this keeps its trailing backslash so callers can append a file
    ''' name directly.
    ''' </summary>
    Friend Shared flatDBPath As String = cls_Globals.pathTickerChart + "\DB\"

    Friend Shared pathTickerChartServer As String = "http://www.charting.example/"

    Friend Shared pathTemplates As String = cls_Globals.pathTickerChart + "\templates\"
    Friend Shared pathTechnicalDrawingTmp As String = cls_Globals.pathTickerChart + "\TechnicalDrawingTmp\"
    Friend Shared pathTechnicalDrawingBacks As String = cls_Globals.pathTickerChart + "\TechnicalDrawingBacks\"
    Friend Shared pathTechnicalDrawing As String = cls_Globals.pathTickerChart + "\TechnicalDrawing\"
    Friend Shared pathCompanyZoom As String = cls_Globals.pathTickerChart + "\CompanyZoom\"
    Friend Shared pathDataDownloadedFile As String = cls_Globals.pathTickerChart + "\DataDownloaded\TickerChartTrend.dat"
    Friend Shared pathNotesOnServer As String = cls_Globals.pathTickerChartServer + "/news/tickernotes/"
    Friend Shared pathNotes As String = cls_Globals.pathTickerChart + "\notes\"

    Friend Shared pathServerDataLoader As String = cls_Globals.pathTickerChartServer + "/DataLoader_v2.aspx"

    Friend Shared pathTickerChartWebsiteEnterPinNumber As String = cls_Globals.pathTickerChartServer + "/Enter-PIN-Number/ActivateTickerChart"

    Friend Shared pathTickerChartWebsiteRegistration As String = cls_Globals.pathTickerChartServer + "/Enter-PIN-Number/Registration.aspx"
    Friend Shared pathTickerChartWebsiteProcessActivationCode As String = cls_Globals.pathTickerChartServer + "/Enter-PIN-Number/Process-Activation-Code.aspx"
    ''' <summary>
    ''' Ends at "attacID=", so callers append the attachment identifier to form the full address.
    ''' </summary>
    Friend Shared pathTickerChartWebsiteAttachment As String = "https://www.charting.example/admin/controlpanel.aspx?Action=ShowAttachment&attacID="
    Friend Shared pathTickerChartTrendXMLAddMarket As String = "https://www.charting.example/wp-content/NewsXML_V2/Trend_AddMarketList.xml"
    Friend Shared pathTickerChartWebsiteActivateSubscription As String = cls_Globals.pathTickerChartServer + "/Enter-PIN-Number/activate_subscription.aspx"


    Friend Shared pathMetaStock As String = cls_Globals.pathTickerChart + "\MetaStock\1\"

    Friend Shared pathChartCenterMetaStock As String = cls_Globals.pathTickerChart + "\ChartCenterMetaStock\"

    Friend Shared pathMetaStockFullUpdateCompanies As String = cls_Globals.pathTickerChart + "\MetaStock\FullUpdateCompanies"

    Friend Shared whatsNewInThisVersionUrl As String = "https://updates.charting.example/release-notes/announcement/WhatsNewInThisVersion.html"
    Friend Shared checkForWhatsNewUrl As String = "https://updates.charting.example/release-notes/view/announcement/WhatsNewInThisVersion.html"
    Friend Shared allNewFeaturesPath As String = "https://updates.charting.example/release-notes/raw/announcement/Picture/Recently%20Added%20Features.zip"


    ''' <summary>
    ''' Shared references such as MainMDI, DB_Manager and LiveClient start as Nothing until
    ''' assigned, so code reading them must allow for that.
    ''' </summary>
    Friend Shared MainMDI As frm_Main
    Friend Shared waitCompactRepair As Boolean = False
    Friend Shared isDataEncrypted As String = ""
    Friend Shared DB_Manager As cls_DatabaseOperation
    Friend Shared RegistryManger As cls_Registry
    Friend Shared ChartValuesScreen As frm_ChartValues
    Friend Shared DataBoxScreen As frm_DataBox
    Friend Shared language As String = ""
    ''' <summary>
    ''' 86400000 ms is 24 hours, using the same millisecond unit as the timeout on the next line.
    ''' </summary>
    Friend Shared downloadFileTimeOut As Long = 86400000
    Friend Shared downloadStringTimeOut As Long = 180000 'change downloadstring timout from default (100sec) to (3min).
    Friend Shared deleteSocketLogFile As Boolean = True
    Friend Shared LiveClient As cls_LiveClient
    Friend Shared MetaStockManager As cls_TickerChart_MetaStock
    Friend Shared TCMode As String = "Trend"
    Friend Shared TickerChartContentLengthKeyString As String = "tickerchartContentLength:"
    ''' <summary>
    ''' Upper bound on attempts, read by chart loading code as a plain count.
    ''' </summary>
    Friend Shared MaxChartLoadTrys As Integer = 3
    Friend Shared LastBDCommandExecutionState As Boolean = True
    Friend Shared ServerLogger As ServerLogger
    ''' <summary>
    ''' Writes a timestamped message and stack trace to ErrorLog.txt, then forwards the exception to
    ''' ServerLogger. The outer Try with an empty Catch means a failure while logging is swallowed,
    ''' so callers can call this from their own Catch blocks without risk of a second exception.
    ''' </summary>
    Friend Shared Sub ErrorLog(ByRef ex As Exception)
        Try


            ' An aborted thread raises ThreadAbortException; such exceptions are ignored
            ' completely, neither written to the file nor sent to the server.
            If ex.GetType() Is GetType(System.Threading.ThreadAbortException) Then Return

            Dim fPath As String = pathTickerChart + "\ErrorLog.txt"
            ' 10485760 bytes is 10 × 1024 × 1024, the size limit at which the log is restarted.
            Dim fMaxLength As Long = 10485760

            ' On the first error the file is created with this single entry. The Return that
            ' follows means this particular exception is not passed to ServerLogger.
            If Not System.IO.File.Exists(fPath) Then
                System.IO.File.WriteAllText(fPath, Now.ToString + _
                                                    " Error :" + ex.Message.ToString + _
                                                    vbNewLine + ex.StackTrace.ToString + _
                                                    vbNewLine)
                Return
            Else
                Dim f As New System.IO.FileInfo(fPath)
                ' Once the file is over the limit it is overwritten with only the current entry
                ' rather than appended to, which keeps its size near 10 MiB.
                If f.Length > fMaxLength Then


                    System.IO.File.WriteAllText(fPath, Now.ToString + _
                                                " Error :" + ex.Message.ToString + _
                                                vbNewLine + ex.StackTrace.ToString + _
                                                vbNewLine)
                Else
                    System.IO.File.AppendAllText(fPath, Now.ToString + _
                                                        " Error :" + ex.Message.ToString + _
                                                        vbNewLine + ex.StackTrace.ToString + _
                                                        vbNewLine)
                End If

            End If

            ' Server reporting is optional; with no ServerLogger set, the file entry is the only
            ' record.
            If Not ServerLogger Is Nothing Then
                ServerLogger.SendException(ex)
            End If


        Catch ex_ As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds text in which a character with code 217 or 216 acts as a lead and the character
    ''' after it picks an accented Latin letter from arr. Every other character is copied unchanged.
    ''' Any exception, such as a negative index from a low follower code, is logged and the result
    ''' becomes an empty string.
    ''' </summary>
    Public Shared Function DecodeUTF8(ByVal strText As String) As String
        Try
            Dim i As Integer
            Dim strRes As String = ""
            ' The table has 100 entries, indexes 0 to 99. For example, index 36 is "ä" and index
            ' 64 is "Ā".
            Dim arr As String() = { _
            "À", "Á", "Â", "Ã", "Ä", "Å", "Æ", "Ç", _
            "È", "É", "Ê", "Ë", "Ì", "Í", "Î", "Ï", _
            "Ð", "Ñ", "Ò", "Ó", "Ô", "Õ", "Ö", "×", _
            "Ø", "Ù", "Ú", "Û", "Ü", "Ý", "Þ", "ß", _
            "à", "á", "â", "ã", "ä", "å", "æ", "ç", _
            "è", "é", "ê", "ë", "ì", "í", "î", "ï", _
            "ð", "ñ", "ò", "ó", "ô", "õ", "ö", "÷", _
            "ø", "ù", "ú", "û", "ü", "ý", "þ", "ÿ", _
            "Ā", "ā", "Ă", "ă", "Ą", "ą", "Ć", "ć", "Ĉ", "ĉ", "Ċ", "ċ", _
            "Č", "č", "Ď", "ď", "Đ", "đ", "Ē", "ē", "Ĕ", "ĕ", "Ė", "ė", _
            "Ę", "ę", "Ě", "ě", "Ĝ", "ĝ", "Ğ", "ğ"}
            ' The loop variable i is advanced inside the body so that the follower character of a
            ' pair is consumed along with its lead.
            For i = 1 To Len(strText)
                If Asc(Mid(strText, i, 1)) = 217 Then
                    ' For lead 217, a follower with code c maps to arr(c - 64), but only when c is
                    ' at most 223 and c - 64 is under 100. For example, code 100 maps to arr(36),
                    ' which is "ä". If the test fails, or 217 is the last character, the lead is
                    ' dropped and the follower is handled on the next pass.
                    If i < Len(strText) AndAlso Asc(Mid(strText, i + 1, 1)) <= 223 AndAlso Asc(Mid(strText, i + 1, 1)) - 64 < arr.Length Then
                        strRes = strRes + arr(Asc(Mid(strText, i + 1, 1)) - 64)
                        i = i + 1
                    End If
                ElseIf Asc(Mid(strText, i, 1)) = 216 Then
                    ' For lead 216, the follower maps to arr(c - 128). For example, code 192 maps
                    ' to arr(64), which is "Ā". A follower code under 128 gives a negative index,
                    ' which lands in the Catch.
                    If i < Len(strText) AndAlso Asc(Mid(strText, i + 1, 1)) <= 223 Then
                        strRes = strRes + arr(Asc(Mid(strText, i + 1, 1)) - 128)
                        i = i + 1
                    End If
                Else
                    strRes = strRes + Mid(strText, i, 1)
                End If
            Next

            Return strRes
        Catch ex As Exception
            ErrorLog(ex)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Formats numeric text with exactly four decimals, so "12.5" becomes "12.5000". Non-numeric
    ''' text is returned unchanged, and "" is returned only after a conversion exception is logged.
    ''' Parsing and formatting follow the current culture.
    ''' </summary>
    Public Shared Function convertDoubleData(ByVal value As String) As String
        Try
            If Not IsNumeric(value) Then Return value
            Return CDbl(value).ToString("0.0000")
        Catch ex As Exception
            ErrorLog(ex)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Same as convertDoubleData but with no decimals: the value is rounded by the "0" format, so
    ''' "12.7" becomes "13".
    ''' </summary>
    Public Shared Function convertIntegerData(ByVal value As String) As String
        Try
            If Not IsNumeric(value) Then Return value
            Return CDbl(value).ToString("0")
        Catch ex As Exception
            ErrorLog(ex)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Euclidean distance between two points. For example, (0,0) and (3,4) give Sqrt(9 + 16) = 5.
    ''' </summary>
    Friend Shared Function Distance(ByVal p1 As Point, ByVal p2 As Point) As Double
        Dim x As Double = p1.X - p2.X
        Dim y As Double = p1.Y - p2.Y
        Return Math.Sqrt(x * x + y * y)
    End Function

    Friend Shared Function Distance(ByVal p1 As PointF, ByVal p2 As PointF) As Double
        Dim x As Double = p1.X - p2.X
        Dim y As Double = p1.Y - p2.Y
        Return Math.Sqrt(x * x + y * y)
    End Function


    ''' <summary>
    ''' Turns a JSON object into a Dictionary, recursing so that nested objects become nested
    ''' Dictionaries rather than JObject values. Arrays and scalars are kept as Json.NET returns
    ''' them.
    ''' </summary>
    Friend Shared Function deserializeToDictionary(ByVal jo As String) As Dictionary(Of String, Object)
        ' This call sits outside the Try, so malformed JSON throws to the caller instead of being
        ' logged.
        Dim values2 = JsonConvert.DeserializeObject(Of Dictionary(Of String, Object))(jo)
        Dim values As New Dictionary(Of String, Object)
        ' If the input is "null", the exception is logged and nothing is returned; a null value is
        ' kept as Nothing.
        Try

            For Each d As KeyValuePair(Of String, Object) In values2
                ' Nested objects are detected by their type name containing "JObject",
                ' re-serialized with ToString, and parsed again by a recursive call. A failure in
                ' the inner call logs and yields whatever that inner dictionary had collected so
                ' far.
                If d.Value IsNot Nothing AndAlso d.Value.GetType().FullName.Contains("JObject") Then
                    values.Add(d.Key, deserializeToDictionary(d.Value.ToString()))
                Else
                    values.Add(d.Key, d.Value)
                End If
            Next

        Catch ex As Exception
            ErrorLog(ex)
        End Try

        ' After a caught exception, the dictionary is returned holding the keys added before the
        ' failure.
        Return values
    End Function

    ''' <summary>
    ''' Serializes a Hashtable as one flat JSON object and returns its bytes. The StreamWriter uses
    ''' its default encoding, UTF-8 without a byte order mark.
    ''' </summary>
    Friend Shared Function ToByteJsonObject(ByRef table As Hashtable) As Byte()
        Dim ms As New MemoryStream
        Dim sw As New StreamWriter(ms)
        Dim writer As JsonWriter = New JsonTextWriter(sw)

        writer.WriteStartObject()
        ' Keys come out in Hashtable enumeration order, which is not insertion order.
        For Each key In table.Keys
            writer.WritePropertyName(key.ToString)
            ' Every value is written as a JSON string through ToString, so a table holding a→1
            ' yields {"a":"1"}. A Nothing value throws here, outside any Try.
            writer.WriteValue(table(key).ToString)
        Next
        writer.WriteEndObject()

        ' The writer and StreamWriter buffer their output, so both must be flushed before ToArray.
        ' Without this, the array would be empty or cut short.
        writer.Flush()
        sw.Flush()
        ms.Flush()
        Dim output As Byte() = ms.ToArray()
        Try
            writer.Close()
            sw.Close()
            ms.Close()
        Catch ex As Exception

        End Try

        Return output
    End Function

    ''' <summary>
    ''' Gives "R;G;B" and drops alpha, so Color.Red becomes "255;0;0".
    ''' </summary>
    Friend Shared Function ColorToString(ByVal c As Color) As String
        Return String.Format("{0};{1};{2}", c.R, c.G, c.B)
    End Function

    ''' <summary>
    ''' Appends one line to the named file on the desktop, creating the file if it is missing;
    ''' errors are shown in a message box instead of being thrown.
    ''' </summary>
    Friend Shared Sub PrintTxtToFile(txt As String, filename As String)
        Try
            Dim file As System.IO.StreamWriter
            file = New System.IO.StreamWriter(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & System.IO.Path.DirectorySeparatorChar & filename, True)
            file.WriteLine(txt)
            file.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Reachability check by ping. Only the host part of the URL is used, and timeout is in
    ''' milliseconds (1500 by default).
    ''' </summary>
    Public Shared Function isInternetConnected(ByVal url As String, Optional ByVal timeout As Integer = 1500) As Boolean

        ' Building the Uri is outside the Try, so a relative or malformed URL throws to the caller
        ' rather than returning False.
        Dim u As Uri = New Uri(url)
        Dim pingr As Ping = New Ping
        Dim pingd As PingReply = Nothing

        Try
            ' Exceptions from Send, such as an unresolvable host, count as not connected.
            pingd = pingr.Send(u.Host, timeout)
        Catch exception As Exception
            Return False
        End Try
        Return (pingd.Status = IPStatus.Success)
    End Function


    ''' <summary>
    ''' Returns the absolute target path for an archive entry, or Nothing when the entry would
    ''' resolve outside baseDir. For example, with baseDir "C:\out", the entry "..\a.txt" resolves
    ''' to "C:\a.txt", which fails the prefix test. A rooted entry name also fails, because
    ''' Path.Combine then discards root.
    ''' </summary>
    Private Shared Function ResolveEntryPath(ByVal baseDir As String, ByVal entryName As String) As String
        Dim root As String = Path.GetFullPath(baseDir)
        ' The trailing separator keeps a sibling such as "C:\outside" from passing the prefix test
        ' for "C:\out".
        If Not root.EndsWith(Path.DirectorySeparatorChar.ToString()) Then root += Path.DirectorySeparatorChar
        Dim full As String = Path.GetFullPath(Path.Combine(root, entryName))
        If full.StartsWith(root, StringComparison.OrdinalIgnoreCase) Then Return full
        Return Nothing
    End Function

    ''' <summary>
    ''' Extracts every ZIP entry under ExtractDir and overwrites existing files. It returns False
    ''' after logging when opening, reading or writing fails, and True otherwise. An empty archive
    ''' still creates ExtractDir and returns True.
    ''' </summary>
    Public Shared Function ExtractArchive(ByVal zipFilename As String, ByVal ExtractDir As String) As Boolean

        Dim count As Integer = 1
        Dim s As ZipInputStream = Nothing
        Dim fs As FileStream = Nothing

        Try
            s = New ZipInputStream(New FileStream(zipFilename, FileMode.Open, FileAccess.Read))
            Dim entry As ZipEntry = s.GetNextEntry()

            ' Iterate through the bundles
            Directory.CreateDirectory(ExtractDir)
            While Not entry Is Nothing

                Dim targetPath As String = ResolveEntryPath(ExtractDir, entry.Name)
                ' An entry that resolves outside ExtractDir is skipped silently, and extraction
                ' continues with the next one.
                If targetPath Is Nothing Then
                    ' Entry points outside the extract directory; skip it
                ElseIf entry.IsDirectory Then
                    Directory.CreateDirectory(targetPath)
                Else
                    If Not Directory.Exists(Path.GetDirectoryName(targetPath)) Then
                        Directory.CreateDirectory(Path.GetDirectoryName(targetPath))
                    End If

                    ' Get the file from the bundle and write their data to the disk
                    fs = New FileStream(targetPath, FileMode.Create, FileAccess.Write)
                    ' VB sizes this array by its upper bound, giving 4097 elements, but only 4096
                    ' are used per read. Copying ends when Read returns 0 at the end of the entry.
                    Dim data(4096) As Byte
                    Dim num As Integer = s.Read(data, 0, 4096)
                    While (num > 0)
                        fs.Write(data, 0, num)
                        num = s.Read(data, 0, 4096)
                    End While

                    fs.Close()
                End If

                ' Get the next entry in the ZIP file
                Try
                    'failed for single file
                    entry = s.GetNextEntry()
                Catch ex_1 As Exception
                    ' An error while reading the next entry header is treated as the end of the
                    ' archive, so the files already written are kept and the method can still
                    ' return True.
                    entry = Nothing
                End Try

            End While

        Catch ex As Exception
            ErrorLog(ex)
            Try
                If Not s Is Nothing Then s.Close()
                If Not fs Is Nothing Then fs.Close()
            Catch
            End Try
            ' Streams are closed before returning so the archive file and any partly written
            ' output are not left open.
            Return False
        End Try

        ' Closing happens here as well on the normal path. A close error is logged and turns the
        ' result into False even though every entry was written.
        Try
            If Not s Is Nothing Then s.Close()
            If Not fs Is Nothing Then fs.Close()
        Catch ex As Exception
            ErrorLog(ex)
            Return False
        End Try

        Return True
    End Function


    ''' <summary>
    ''' TAR version of ExtractArchive with the same flow: the same confinement through
    ''' ResolveEntryPath, 4096-byte copying, end-of-archive handling on a header error, and results.
    ''' </summary>
    Public Shared Function ExtractTARArchive(ByVal tarFilename As String, ByVal ExtractDir As String) As Boolean

        Dim count As Integer = 1
        Dim s As TarInputStream = Nothing
        Dim fs As FileStream = Nothing

        Try
            s = New TarInputStream(New FileStream(tarFilename, FileMode.Open, FileAccess.Read))
            Dim entry As TarEntry = s.GetNextEntry()

            ' Iterate through the bundles
            Directory.CreateDirectory(ExtractDir)
            While Not entry Is Nothing

                Dim targetPath As String = ResolveEntryPath(ExtractDir, entry.Name)
                If targetPath Is Nothing Then
                    ' Entry points outside the extract directory; skip it
                ElseIf entry.IsDirectory Then
                    Directory.CreateDirectory(targetPath)
                Else
                    If Not Directory.Exists(Path.GetDirectoryName(targetPath)) Then
                        Directory.CreateDirectory(Path.GetDirectoryName(targetPath))
                    End If

                    ' Get the file from the bundle and write their data to the disk
                    fs = New FileStream(targetPath, FileMode.Create, FileAccess.Write)
                    Dim data(4096) As Byte
                    Dim num As Integer = s.Read(data, 0, 4096)
                    While (num > 0)
                        fs.Write(data, 0, num)
                        num = s.Read(data, 0, 4096)
                    End While

                    fs.Close()
                End If

                ' Get the next entry in the TAR file
                Try
                    'failed for single file
                    entry = s.GetNextEntry()
                Catch ex_1 As Exception
                    entry = Nothing
                End Try

            End While

        Catch ex As Exception
            ErrorLog(ex)
            Try
                If Not s Is Nothing Then s.Close()
                If Not fs Is Nothing Then fs.Close()
            Catch
            End Try
            Return False
        End Try

        Try
            If Not s Is Nothing Then s.Close()
            If Not fs Is Nothing Then fs.Close()
        Catch ex As Exception
            ErrorLog(ex)
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Adapts a StreamWriter to TextWriter by forwarding each Write and WriteLine overload, Flush
    ''' and Close to the wrapped writer.
    ''' </summary>
    Public Class TextWriterStream
        Inherits TextWriter

        Private writer As StreamWriter
        Public Sub New(writer As StreamWriter)
            Me.writer = writer
        End Sub

        Public Overrides Sub Close()
            ' Closing this wrapper closes the wrapped StreamWriter and its stream.
            writer.Close()
        End Sub

        Public Overrides Sub Write(value As Boolean)
            writer.Write(value)
        End Sub

        Public Overrides Sub Write(value As Char)
            writer.Write(value)
        End Sub

        Public Overrides Sub Write(buffer As Char())
            writer.Write(buffer)
        End Sub

        Public Overrides Sub Write(buffer As Char(), index As Integer, count As Integer)
            writer.Write(buffer, index, count)
        End Sub

        Public Overrides Sub Write(value As Decimal)
            writer.Write(value)
        End Sub

        Public Overrides Sub Write(value As Double)
            writer.Write(value)
        End Sub

        Public Overrides Sub Write(value As Integer)
            writer.Write(value)
        End Sub

        Public Overrides Sub Write(value As Long)
            writer.Write(value)
        End Sub

        Public Overrides Sub Write(value As Object)
            writer.Write(value)
        End Sub

        Public Overrides Sub Write(value As Single)
            writer.Write(value)
        End Sub

        Public Overrides Sub Write(value As String)
            writer.Write(value)
        End Sub

        Public Overrides Sub Write(format As String, arg0 As Object)
            writer.Write(format, arg0)
        End Sub

        Public Overrides Sub Write(format As String, arg0 As Object, arg1 As Object)
            writer.Write(format, arg0, arg1)
        End Sub

        Public Overrides Sub Write(format As String, arg0 As Object, arg1 As Object, arg2 As Object)
            writer.Write(format, arg0, arg1, arg2)
        End Sub

        Public Overrides Sub Write(format As String, ParamArray arg() As Object)
            writer.Write(format, arg)
        End Sub

        Public Overrides Sub Write(value As UInt32)
            writer.Write(value)
        End Sub

        Public Overrides Sub Write(value As UInt64)
            writer.Write(value)
        End Sub

        Public Overrides Sub WriteLine(value As Boolean)
            writer.WriteLine(value)
        End Sub

        Public Overrides Sub WriteLine()
            writer.WriteLine()
        End Sub

        Public Overrides Sub WriteLine(value As Char)
            writer.WriteLine(value)
        End Sub

        Public Overrides Sub WriteLine(buffer As Char())
            writer.WriteLine(buffer)
        End Sub

        Public Overrides Sub WriteLine(buffer As Char(), index As Integer, count As Integer)
            writer.WriteLine(buffer, index, count)
        End Sub

        Public Overrides Sub WriteLine(value As Decimal)
            writer.WriteLine(value)
        End Sub

        Public Overrides Sub WriteLine(value As Double)
            writer.WriteLine(value)
        End Sub

        Public Overrides Sub WriteLine(value As Integer)
            writer.WriteLine(value)
        End Sub

        Public Overrides Sub WriteLine(value As Long)
            writer.WriteLine(value)
        End Sub

        Public Overrides Sub WriteLine(value As Object)
            writer.WriteLine(value)
        End Sub

        Public Overrides Sub WriteLine(value As Single)
            writer.WriteLine(value)
        End Sub

        Public Overrides Sub WriteLine(value As String)
            writer.WriteLine(value)
        End Sub

        Public Overrides Sub WriteLine(format As String, arg0 As Object)
            writer.WriteLine(format, arg0)
        End Sub

        Public Overrides Sub WriteLine(format As String, arg0 As Object, arg1 As Object)
            writer.WriteLine(format, arg0, arg1)
        End Sub

        Public Overrides Sub WriteLine(format As String, arg0 As Object, arg1 As Object, arg2 As Object)
            writer.WriteLine(format, arg0, arg1, arg2)
        End Sub

        Public Overrides Sub WriteLine(format As String, ParamArray arg() As Object)
            writer.WriteLine(format, arg)
        End Sub

        Public Overrides Sub WriteLine(value As UInt32)
            writer.WriteLine(value)
        End Sub

        Public Overrides Sub WriteLine(value As UInt64)
            writer.WriteLine(value)
        End Sub

        Public Overrides Sub Flush()
            writer.Flush()
        End Sub

        Public Overrides ReadOnly Property Encoding As System.Text.Encoding
            Get
                ' Always reports ASCII, whatever encoding the wrapped StreamWriter actually uses;
                ' the forwarded writes still go through that writer's own encoding.
                Return System.Text.Encoding.ASCII
            End Get
        End Property
    End Class


    ''' <summary>
    ''' Adapts a StreamReader to TextReader by forwarding reads, Peek and Close to it.
    ''' </summary>
    Public Class TextReaderStream
        Inherits TextReader

        Private reader As StreamReader

        ''' <summary>
        ''' Disposing closes the wrapped reader whatever the disposing flag is, so a Using block
        ''' around this wrapper also closes the underlying StreamReader.
        ''' </summary>
        Protected Overrides Sub Dispose(disposing As Boolean)
            reader.Close()
        End Sub

        Public Sub New(reader As StreamReader)
            Me.reader = reader
        End Sub

        Public Overrides Function Read() As Integer
            Return reader.Read()
        End Function

        Public Overrides Function Read(ByVal buffer As Char(), ByVal index As Integer, ByVal count As Integer) As Integer
            Return reader.Read(buffer, index, count)
        End Function

        Public Overrides Function ReadBlock(ByVal buffer As Char(), ByVal index As Integer, ByVal count As Integer) As Integer
            Return reader.ReadBlock(buffer, index, count)
        End Function

        Public Overrides Function ReadLine() As String
            Return reader.ReadLine()
        End Function

        Public Overrides Function ReadToEnd() As String
            Return reader.ReadToEnd()
        End Function

        Public Overrides Function Peek() As Integer
            Return reader.Peek()
        End Function

        Public Overrides Sub Close()
            reader.Close()
        End Sub
    End Class


    Public Class XMath
        ''' <summary>
        ''' Lists whole-unit steps across the circle's bounding box that pass IsPointInCircle. The
        ''' loops stop one unit before the right and bottom edges. For example, radius 1 at (0,0)
        ''' scans x and y over -1 and 0 and keeps (-1,0), (0,-1) and (0,0), while (-1,-1) fails
        ''' because 2 &gt; 1.
        ''' </summary>
        Public Shared Function GetAllPointsInCircle(ByVal radius As Single, ByVal center As PointF) As PointF()
            Dim points As List(Of PointF) = New List(Of PointF)()
            Dim circleRect As RectangleF = New RectangleF(center.X - radius, center.Y - radius, radius * 2, radius * 2)
            For x As Single = circleRect.X To circleRect.X + circleRect.Width - 1
                For y As Single = circleRect.Y To circleRect.Y + (circleRect.Height - 1)
                    ' The Single coordinates are narrowed to Integer for the test using VB
                    ' rounding, half to even. The stored point keeps the original Single values,
                    ' and the untyped Object result is converted back with CBool.
                    If CBool(IsPointInCircle(x, y, center.X, center.Y, radius)) Then
                        points.Add(New PointF(x, y))
                    End If
                Next
            Next

            Return points.ToArray()
        End Function

        ''' <summary>
        ''' Compares the squared distance with the squared radius to avoid a square root; points
        ''' exactly on the circle count as inside.
        ''' </summary>
        Public Shared Function IsPointInCircle(ByVal x As Integer, ByVal y As Integer, ByVal center_x As Integer, ByVal center_y As Integer, ByVal radius As Integer)
            Return Math.Pow(x - center_x, 2) + Math.Pow(y - center_y, 2) <= Math.Pow(radius, 2)
        End Function
    End Class

End Class
