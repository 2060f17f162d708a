''' <summary>
''' Gathers process-wide state and helpers for the chart program: folder path fragments, a language
''' setting, period and interval codes, status and logging flags, an error log writer,
''' number-to-text formatters, a point distance, and a check for whether this process owns the
''' foreground window. The fields are Shared, so there is one copy per process and any code can
''' change them.
''' </summary>
Public Class cls_Globals
    Declare Auto Function GetForegroundWindow Lib "user32.dll" () As IntPtr
    Declare Auto Function GetWindowThreadProcessId Lib "user32.dll" (ByVal handle As IntPtr, ByRef processId As Integer) As Integer
    ''' <summary>
    ''' Both fragments start with a backslash so they can be appended to a folder path; only the
    ''' drawings fragment also ends with one.
    ''' </summary>
    Friend Shared pathTemplates As String = "\Templates"
    Friend Shared pathTechnicalDrawing As String = "\Defaults\Drawings\"

    Public Shared language As String = "ENGLISH"

    ''' <summary>
    ''' Numbered from 1, with the day periods added after All, so the numeric order does not follow
    ''' the length of the period.
    ''' </summary>
    Public Enum EnumPeriods
        WithoutPeriod = 1
        OneWeek = 2
        TwoWeeks = 3
        OneMonth = 4
        TwoMonths = 5
        ThreeMonths = 6
        SixMonths = 7
        YTD = 8
        OneYear = 9
        TwoYears = 10
        ThreeYears = 11
        FiveYears = 12
        TenYears = 13
        All = 14
        OneDay = 15
        TwoDays = 16
        ThreeDays = 17
    End Enum

    ''' <summary>
    ''' The minute intervals come after Yearly, so comparing codes does not compare interval
    ''' lengths.
    ''' </summary>
    Public Enum EnumIntervals
        HalfHour = 1
        Hourly = 2
        Daily = 3
        Weekly = 4
        Monthly = 5
        Quarterly = 6
        Yearly = 7
        OneMinute = 8
        FiveMinutes = 9
        TenMinutes = 10
        FifteenMinutes = 11
        TwentyMinutes = 12
    End Enum


    Public Shared MainFormReference As System.Windows.Forms.Form = Nothing
    Public Shared InternetConnectionStatus As String = "disconnected"
    Public Shared EnableExceptionLogs As Boolean = True
    Public Shared EnableUsageLogs As Boolean = True

    Public Shared UserName As String = ""
    Public Shared CurrentApplicationVersion As String = "0.0.0"

    Friend Shared Sub ErrorLog(ByRef ex As Exception)
        ' Any failure while logging is swallowed by the empty Catch, so ErrorLog never throws to
        ' its caller.
        Try
            Dim filename As String = Application.StartupPath & "\ChartErrors.log"

            ' 10485760 is 10 × 1024 × 1024 bytes. The size is checked before writing, so the file
            ' can pass the limit by one entry before the next call starts it over.
            Dim FileSizeLimit As Long = 10485760 '10MB

            If System.IO.File.Exists(filename) = False Then
                System.IO.File.WriteAllText(filename, Now.ToString & vbCrLf & "Description: " & ex.Message.ToString & vbCrLf & "Trace: " & ex.StackTrace.ToString & vbCrLf & vbCrLf)
            Else

                Dim CurrFileInfo As New System.IO.FileInfo(filename)
                If CurrFileInfo.Length > FileSizeLimit Then
                    System.IO.File.WriteAllText(filename, Now.ToString & vbCrLf & "Description: " & ex.Message.ToString & vbCrLf & "Trace: " & ex.StackTrace.ToString & vbCrLf & vbCrLf)
                Else
                    System.IO.File.AppendAllText(filename, Now.ToString & vbCrLf & "Description: " & ex.Message.ToString & vbCrLf & "Trace: " & ex.StackTrace.ToString & vbCrLf & vbCrLf)
                End If
            End If
        Catch ex1 As Exception

        End Try
    End Sub

    Public Shared Function convertDoubleData(ByVal value As String) As String

        Try
            If IsNumeric(value) = False Then
                Return value
            Else
                ' The commas only switch on the culture's digit grouping, so digits beyond the
                ' count of # signs still print. The fraction is rounded to five places with no
                ' trailing zeros, so 1234567.1234567 becomes 1,234,567.12346 under en-US.
                Dim sn = CDbl(value).ToString("##,###,###,###,###,###,##0.#####")
                ' Zeros are trimmed only when a decimal separator appears, so a whole result such
                ' as 100 keeps its zeros instead of becoming 1.
                If sn.Contains(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator) Then
                    sn = sn.TrimEnd("0")
                End If
                Return sn
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
        ' Reached only after an exception has been logged, in which case the result is an empty
        ' string.
        Return ""
    End Function

    Public Shared Function convertIntegerData(ByVal value As String) As String
        Try
            If IsNumeric(value) = False Then
                Return value
            Else
                ' Rounds to a whole number with grouping, so 1234.6 becomes 1,235 under en-US.
                Return CDbl(value).ToString("##,###,###,###,###,###,##0")
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
        Return ""
    End Function

    Friend Shared Function Distance(ByVal p1 As Point, ByVal p2 As Point) As Double
        Dim DX As Double = p1.X - p2.X
        Dim DY As Double = p1.Y - p2.Y
        ' Squares in Double, so large coordinate differences don't overflow Integer; (0,0) to
        ' (3,4) gives 5.
        Return Math.Sqrt(DX * DX + DY * DY)
    End Function

    Friend Shared Function IamIActive() As Boolean
        Dim handle As IntPtr
        Try
            handle = GetForegroundWindow()
        Catch ex As TypeLoadException
            ' Mono has no user32.dll: there, a window of this process is in front when one is active.
            Return Form.ActiveForm IsNot Nothing
        End Try
        If handle = IntPtr.Zero Then
            Return False
        End If
        Dim procId As Integer
        Dim activeProcId As Integer = Process.GetCurrentProcess.Id
        ' Fills procId with the id of the process that owns the foreground window; the returned
        ' thread id is not used.
        GetWindowThreadProcessId(handle, procId)
        Return activeProcId = procId
    End Function


End Class
