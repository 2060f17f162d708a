' Keeps a single process-wide logger that maps LogMessage values to relative usage-log URL
' templates and can send requests to a remote logging service. The only instance is built lazily
' through Instance, and its constructor fills the URL table once. RefineURL turns a template into
' an absolute address by inserting the user name, application version and language, then stripping
' query punctuation. SendHTTPRequest hands a URL and optional body to a background thread, where
' DoSendHTTPRequest issues the request under the same shared lock that guards instance creation,
' so sends run one at a time. Apart from Instance, each member traps its own exceptions, logging
' them through ErrorLog or discarding them.
Imports RalreVel.TickerRegistryManager
Imports System.IO
Imports System.Net

Public Class ServerLogger
    Implements ILogger

    ''' <summary>
    ''' Shared by Instance, for one-time construction, and by DoSendHTTPRequest, where it serializes
    ''' every outgoing request.
    ''' </summary>
    Private Shared LOCK As New Object
    ''' <summary>
    ''' Assigned once by Instance and never replaced afterward.
    ''' </summary>
    Private Shared m_Instance As ServerLogger

    Private Const m_ServalURL As String = "http://log.usage-service.example"

    Private Const m_AllowedSentExceptionsPerMinute As Integer = 5

    ''' <summary>
    ''' Keyed by LogMessage value. Each entry is a relative path under log/operation whose operation
    ''' name identifies the action, and most also carry [user], [app_version] and [language]
    ''' placeholders. Only InitHashURL fills it, during construction.
    ''' </summary>
    Private m_HashURL As Hashtable

    Private lastSentExceptionTime As DateTime = Now
    Private iCountException As Integer = 0

    ''' <summary>
    ''' Exposed as ILogger, so callers reach the logger only through that interface's members.
    ''' </summary>
    Public Shared ReadOnly Property Instance() As ILogger
        Get
            ' Created on first access. Creation is guarded by LOCK.
            If m_Instance Is Nothing Then
                SyncLock LOCK
                    ' Checked again inside the lock because another thread may have created the
                    ' instance while this one waited. Without this check two instances could be
                    ' built.
                    If m_Instance Is Nothing Then
                        m_Instance = New ServerLogger
                    End If
                End SyncLock
            End If
            Return m_Instance
        End Get
    End Property

    ''' <summary>
    ''' Private, so instances come only from Instance. InitHashURL traps its own errors, so the
    ''' logger is still created if the table ends up incomplete.
    ''' </summary>
    Private Sub New()
        Try

            m_HashURL = New Hashtable()
            InitHashURL()

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Hashtable.Add throws on a repeated key. The Catch then logs the error and skips every entry
    ''' after the duplicate, so each LogMessage value may appear only once below.
    ''' </summary>
    Private Sub InitHashURL()
        Try
            m_HashURL.Add(LogMessage.error_log, "log/operation/?operation=error&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.technical_drawing_change_dots, "log/operation/?operation=change_dots&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.technical_drawing_color, "log/operation/?operation=change_color&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.technical_drawing_line_size, "log/operation/?operation=line_size&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.technical_drawing_line_style, "log/operation/?operation=line_style&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.technical_drawing_update_properties, "log/operation/?operation=update_properties&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.technical_drawing_copy_data, "log/operation/?operation=copy_technical_drawing&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.technical_drawing_replicate, "log/operation/?operation=technical_drawing_replicate&user_name=[user]&version=[app_version]&language=[language]")

            '######################################################################################################
            'Series
            m_HashURL.Add(LogMessage.series_line_size, "log/operation/?operation=series_line_size&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.series_line_style, "log/operation/?operation=series_line_style&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.series_filling_style, "log/operation/?operation=series_filling_style&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.series_update_properties, "log/operation/?operation=series_update_properties&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.series_copy_data, "log/operation/?operation=series_copy_data&user_name=[user]&version=[app_version]&language=[language]")

            '######################################################################################################
            'Chart Center
            m_HashURL.Add(LogMessage.chartcenter_open, "log/operation/?operation=chartcenter_open&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.chartcenter_new_tab, "log/operation/?operation=chartcenter_new_tab&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.chartcenter_compare_main_index, "log/operation/?operation=chartcenter_index_compare&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.chartcenter_compare_sector_index, "log/operation/?operation=chartcenter_sector_compare&user_name=[user]&version=[app_version]&language=[language]")

            m_HashURL.Add(LogMessage.chartcenter_add_watching_list, "log/operation/?operation=watching_list_add&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.chartcenter_rename_watching_list, "log/operation/?operation=watching_list_rename&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.chartcenter_delete_watching_list, "log/operation/?operation=watching_list_delete&user_name=[user]&version=[app_version]&language=[language]")

            m_HashURL.Add(LogMessage.chartcenter_save_as_picture, "log/operation/?operation=save_as_picture&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.chartcenter_print, "log/operation/?operation=print&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.chartcenter_print_preview, "log/operation/?operation=print_preview&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.chartcenter_save_template, "log/operation/?operation=save_template&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.chartcenter_save_template_as, "log/operation/?operation=save_template_as&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.chartcenter_open_template, "log/operation/?operation=open_template&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.chartcenter_load_from_file, "log/operation/?operation=load_from_file&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.chartcenter_add_market, "log/operation/?operation=add_market&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.chartcenter_settings, "log/operation/?operation=settings&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.chartcenter_show_volume, "log/operation/?operation=show_volume&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.series_color_up, "log/operation/?operation=series_color_up&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.series_color_down, "log/operation/?operation=series_color_down&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.chartcenter_open_recent_template, "log/operation/?operation=open_recent_template&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.chartcenter_load_data_from_file, "log/operation/?operation=chartcenter_load_data_from_file&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.chartcenter_add_extra_space, "log/operation/?operation=chartcenter_add_extra_space&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.chartcenter_remove_extra_space, "log/operation/?operation=chartcenter_remove_extra_space&user_name=[user]&version=[app_version]&language=[language]")

            m_HashURL.Add(LogMessage.chartcenter_add_technical_drawing, "log/operation/?operation=add_technical_drawing&user_name=[user]&version=[app_version]&language=[language]")

            m_HashURL.Add(LogMessage.chartcenter_add_indicator, "log/operation/?operation=add_indicator&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.chartcenter_add_moving_average, "log/operation/?operation=add_moving_average&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.chartcenter_price_stylee, "log/operation/?operation=change_price_style&user_name=[user]&version=[app_version]&language=[language]")

            m_HashURL.Add(LogMessage.chartcenter_export_techincal_drawings, "log/operation/?operation=chartcenter_export_techincal_drawings&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.chartcenter_import_techincal_drawings, "log/operation/?operation=chartcenter_import_techincal_drawings&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.chartcenter_delete_techincal_drawings_all_companies, "log/operation/?operation=chartcenter_delete_tdrawings_all_companies&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.chartcenter_delete_techincal_drawings_single_company, "log/operation/?operation=chartcenter_delete_tdrawings_single_company&user_name=[user]&version=[app_version]&language=[language]")

            m_HashURL.Add(LogMessage.chartcenter_duration, "log/operation/?operation=chartcenter_duration&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.chartcenter_interval, "log/operation/?operation=chartcenter_interval&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.chartcenter_data_box, "log/operation/?operation=chartcenter_data_box&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.chartcenter_data_adjustment, "log/operation/?operation=chartcenter_data_adjustment")

            m_HashURL.Add(LogMessage.chartceter_chart_values, "log/operation/?operation=chartcenter_chart_values&user_name=[user]&version=[app_version]&language=[language]")

            '######################################################################################################

            m_HashURL.Add(LogMessage.chartcenter_resize, "log/operation/?operation=chartcenter_resize&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.chartcenter_zoom_box, "log/operation/?operation=chartcenter_zoom_box&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.chartcenter_show_cross, "log/operation/?operation=chartcenter_show_cross&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.chartcenter_bind, "log/operation/?operation=chartcenter_bind&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.chartcenter_update_properties, "log/operation/?operation=chartcenter_update_properties&user_name=[user]&version=[app_version]&language=[language]")

            m_HashURL.Add(LogMessage.chartcenter_save_technical_drawings_on_exit, "log/operation/?operation=chartcenter_save_technical_drawings_on_exit&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.chartcenter_ignore_technical_drawings_on_exit, "log/operation/?operation=chartcenter_ignore_technical_drawings_on_exit&user_name=[user]&version=[app_version]&language=[language]")

            '######################################################################################################
            'Metastock
            m_HashURL.Add(LogMessage.metastock_enabled, "log/operation/?operation=metastock_enabled&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.metastock_disabled, "log/operation/?operation=metastock_disabled&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.background_color, "log/operation/?operation=metastock_background_color&user_name=[user]&version=[app_version]&language=[language]")

            '######################################################################################################
            'Companies Panel 
            m_HashURL.Add(LogMessage.companies_panel_show, "log/operation/?operation=companies_panel_show&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.companies_panel_hide, "log/operation/?operation=companies_panel_hide&user_name=[user]&version=[app_version]&language=[language]")

            '######################################################################################################
            'Companies Panel - WATCHING LIST (ADD/REMOVE)
            m_HashURL.Add(LogMessage.company_watching_list_add, "log/operation/?operation=company_watching_list_add&user_name=[user]&version=[app_version]&language=[language]")
            m_HashURL.Add(LogMessage.company_watching_list_delete, "log/operation/?operation=company_watching_list_delete&user_name=[user]&version=[app_version]&language=[language]")

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Public Sub SendLog(ByVal message As Object, Optional ByVal param1 As String = "", Optional ByVal param2 As String = "") Implements ILogger.SendLog
        Try

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Public Sub SendException(ByVal ex As System.Exception) Implements ILogger.SendException
        Try
            'Do Nothing
        Catch ex1 As Exception
            ErrorLog(ex1)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a "User=…&amp;Countri=…&amp;Language=…" fragment and places it at the template's {0}
    ''' slot. A template without {0} passes through String.Format unchanged apart from the later
    ''' stripping.
    ''' </summary>
    Private Function RefineURL(ByVal url As String) As String
        Try
            ' These values are read on every call, so a changed user name, version or language
            ' takes effect on the next URL built.
            Dim userName As String = RegistryManger.UserName
            Dim appVersion As String = DB_Manager.GetTickerChartTrendVersion
            ' Throws when language has fewer than two characters. The Catch then logs the error
            ' and the method returns an empty string.
            Dim languageCode As String = language.Substring(0, 2).ToLower

            Dim usernameP As String = String.Format("User={0}&Countri={1}&Language={2}", userName.Replace(" ", String.Empty), appVersion.Replace(" ", String.Empty), languageCode.Replace(" ", String.Empty))

            url = String.Format(url, usernameP)

            ' Removes the encoded colon, slash, equals and question-mark sequences in either case
            ' and the raw ?, & and = characters, then trims trailing underscores and spaces. Raw
            ' slashes survive. Example: "a?b={0}" with user "Jo Doe", version "1 2" and language
            ' "English" formats to "a?b=User=JoDoe&Countri=12&Language=en" and becomes
            ' "abUserJoDoeCountri12Languageen".
            RefineURL = Trim(url).Replace("%3a", "").Replace("%3A", "").Replace("%2f", "").Replace("%2F", "").Replace("%3d", "").Replace("%3D", "").Replace("%3f", "").Replace("%3F", "").Replace("?", "").Replace("&", "").Replace("=", "").TrimEnd({"_"c, " "c})
            url = RefineURL
            ' Prefixes the refined path with the logging service's base address. That address
            ' already ends in a slash, so the path is expected to be relative.
            RefineURL = "http://log.usage-service.example/" & url
        Catch ex As Exception
            ErrorLog(ex)
            Return ""
        End Try
       
    End Function

    ''' <summary>
    ''' Matches DoSendHTTPRequest's signature so that method can be started asynchronously through
    ''' BeginInvoke.
    ''' </summary>
    Private Delegate Sub DelegateSendHTTPRequest(ByVal url As String, ByVal postdata() As Byte)

    Private Sub SendHTTPRequest(ByVal url As String, ByVal postdata() As Byte)
        Try

            Dim callback As New DelegateSendHTTPRequest(AddressOf DoSendHTTPRequest)
            ' BeginInvoke queues DoSendHTTPRequest on a thread-pool thread and returns at once, so
            ' the caller never waits on the network. No callback or state is passed, so the
            ' outcome of the request is not reported back here, and the Catch sees only failures
            ' to start the call.
            callback.BeginInvoke(url, postdata, Nothing, Nothing)



        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Runs on a background thread. Holding LOCK for the whole request means only one request is in
    ''' flight at a time, and later sends wait on the lock.
    ''' </summary>
    Private Sub DoSendHTTPRequest(ByVal url As String, ByVal postdata() As Byte)

        SyncLock LOCK
            Try
                Dim myReq As System.Net.WebRequest = System.Net.WebRequest.Create(url)
                ' The request is a GET with no body by default. It is switched to POST below only
                ' when postdata has at least one byte.
                myReq.Method = "GET"
                myReq.ContentType = "application/x-www-form-urlencoded"
                If Not postdata Is Nothing AndAlso postdata.Length > 0 Then
                    Try
                        myReq.Method = "POST"
                        ' ContentLength must be set before GetRequestStream opens the body stream.
                        ' If writing the body fails, the error is dropped and the request still
                        ' goes on to GetResponse.
                        myReq.ContentLength = postdata.Length
                        Using stOut As Stream = myReq.GetRequestStream()
                            stOut.Write(postdata, 0, postdata.Length)
                        End Using
                    Catch ex2 As Exception

                    End Try

                End If
                ' A 1000 ms limit applied to the GetResponse wait. It is set after the body stream
                ' has been used, so it does not bound that step.
                myReq.Timeout = 1000

                Dim response As HttpWebResponse = myReq.GetResponse
                ' The response content is ignored, and closing it at once frees the connection for
                ' the next send. Any failure here, including a timeout, is swallowed without
                ' logging.
                response.Close()

            Catch ex As Exception

            End Try
        End SyncLock
    End Sub
End Class
