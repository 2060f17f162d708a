Imports Microsoft.Win32

''' <summary>
''' Keeps the program's user settings as string values under the current user's "VB and VBA Program
''' Settings" key, with volatile state under its "Live" subkey. Each property maps to one value
''' name. Getters seed any missing value with the default they pass, and setters overwrite it. The
''' two default-page properties are backed by text files instead of the registry.
''' </summary>
Public Class cls_Registry
    ''' <summary>
    ''' Full key name that starts with the hive. My.Computer.Registry.GetValue and SetValue need
    ''' this form, so all ReadRegistry and WriteRegistry calls use it.
    ''' </summary>
    Private m_ReadRegistryPath As [String]
    ''' <summary>
    ''' Path relative to HKEY_CURRENT_USER, in the form that Registry.CurrentUser.OpenSubKey and
    ''' CreateSubKey expect. It names the same key as m_ReadRegistryPath and is used only in the
    ''' constructor.
    ''' </summary>
    Private m_WriteRegistryPath As [String]
    ''' <summary>
    ''' Subkey of the main settings key, kept for state set at run time. Only ReadLiveRegistry and
    ''' WriteLiveRegistry use it. The constructor does not create it.
    ''' </summary>
    Private m_ReadLiveRegistryPath As [String]


    ''' <summary>
    ''' Sets the three key paths and then makes sure the main settings key exists. Any registry
    ''' failure is logged and does not stop construction.
    ''' </summary>
    Public Sub New()
        m_ReadRegistryPath = "HKEY_CURRENT_USER\Software\VB and VBA Program Settings"
        m_WriteRegistryPath = "Software\VB and VBA Program Settings"
        m_ReadLiveRegistryPath = "HKEY_CURRENT_USER\Software\VB and VBA Program Settings\Live"
        ' create the registry entry if it doesn't exist
        Try
            Dim regKey As Microsoft.Win32.RegistryKey
            ' Opening with write access (True) checks both that the key exists and that it can be
            ' opened for writing. A Nothing result means the key is missing, and it is created.
            regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(m_WriteRegistryPath, True)
            If regKey Is Nothing Then
                Microsoft.Win32.Registry.CurrentUser.CreateSubKey(m_WriteRegistryPath)
            Else
                ' The key was opened only to test that it exists, so its handle is released right
                ' away.
                regKey.Close()
            End If
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads one value name from the main key. If the value is missing or empty, it writes
    ''' defaultValue into the registry and returns it, so the first read of each setting also stores
    ''' it. For example, with no "MainTop" value present, reading MainTop stores "0" and returns
    ''' "0". A property set to "" therefore reads back as its default on the next get.
    ''' </summary>
    Private Function ReadRegistry([key] As [String], defaultValue As [String]) As [String]
        Try
            ' Passing "" as the default makes a missing value name come back as "". If the key
            ' itself is absent, GetValue gives Nothing. CStr leaves that as Nothing, and VB's
            ' string "=" treats it as equal to "", so the branch below handles both cases.
            Dim result As [String] = CStr(My.Computer.Registry.GetValue(m_ReadRegistryPath, [key], ""))

            If result = "" Then
                My.Computer.Registry.SetValue(m_ReadRegistryPath, [key], defaultValue)
                Return defaultValue
            Else
                Return result
            End If
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
        ' Reached only after an exception has been logged. Getters that convert the result with
        ' CBool, CLng or CInt get an empty string here, and that conversion throws inside the
        ' getter.
        Return ""
    End Function

    ''' <summary>
    ''' Stores the value as a string under the main key, overwriting any earlier value. Failures are
    ''' logged, not thrown, so a caller cannot tell that a write failed.
    ''' </summary>
    Private Sub WriteRegistry([key] As [String], value As [String])
        Try
            My.Computer.Registry.SetValue(m_ReadRegistryPath, [key], value)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same read-or-seed logic as ReadRegistry, but under the Live subkey. Seeding uses
    ''' Registry.SetValue, which creates the Live subkey on the first write if it does not exist
    ''' yet.
    ''' </summary>
    Private Function ReadLiveRegistry([key] As [String], defaultValue As [String]) As [String]
        Try
            ' A missing Live subkey yields Nothing here, which compares equal to "" below. The
            ' default is then written, and that write creates the subkey.
            Dim result As [String] = CStr(My.Computer.Registry.GetValue(m_ReadLiveRegistryPath, [key], ""))

            If result = "" Then
                My.Computer.Registry.SetValue(m_ReadLiveRegistryPath, [key], defaultValue)
                Return defaultValue
            Else
                Return result
            End If
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Counterpart of WriteRegistry for the Live subkey. Errors are logged and swallowed in the
    ''' same way.
    ''' </summary>
    Private Sub WriteLiveRegistry([key] As [String], value As [String])
        Try
            My.Computer.Registry.SetValue(m_ReadLiveRegistryPath, [key], value)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
#Region "Public Properties"

    ''' <summary>
    ''' File-backed, not registry-backed. A saved default_page.txt under pathTickerChart\DefaultPage
    ''' wins. Otherwise the built-in template for the current language is returned. Neither accessor
    ''' catches exceptions.
    ''' </summary>
    Public Property DefaultPage As String
        Get
            Dim defaultPageString = ProgramData.templates.default_page

            ' Only the exact code "ar" picks the Arabic template. Any other language value falls
            ' back to the default template.
            If cls_Globals.language = "ar" Then
                defaultPageString = ProgramData.templates.default_page_ar
            End If

            ' Once the setter has written this file, its contents are returned for every language,
            ' and the language-specific templates are no longer used.
            If System.IO.File.Exists(cls_Globals.pathTickerChart & "\DefaultPage\default_page.txt") Then
                Return System.IO.File.ReadAllText(cls_Globals.pathTickerChart & "\DefaultPage\default_page.txt")
            End If

            Return defaultPageString
        End Get
        Set(value As String)
            ' Creates the DefaultPage folder if needed, because File.WriteAllText does not create
            ' missing directories.
            Dim folder = cls_Globals.pathTickerChart & "\DefaultPage"

            If Not System.IO.Directory.Exists(folder) Then
                System.IO.Directory.CreateDirectory(folder)
            End If

            ' WriteAllText replaces the whole file. The saved page therefore takes precedence in
            ' the getter from then on.
            System.IO.File.WriteAllText(folder & "\default_page.txt", value)
        End Set
    End Property

    ''' <summary>
    ''' Booleans are stored as the text CStr produces ("True" or "False") and parsed back with
    ''' CBool. CBool also accepts numeric text, so a stored "0" reads as False.
    ''' </summary>
    Public Property FirstTimeLoadingDefaultPage As Boolean
        Get
            Return CBool(ReadRegistry("FirstTimeLoadingDefaultPage", CStr(True)))
        End Get
        Set(value As Boolean)
            WriteRegistry("FirstTimeLoadingDefaultPage", CStr(value))
        End Set
    End Property

    ''' <summary>
    ''' The window geometry settings are kept as strings, not numbers, so callers must convert them.
    ''' The defaults apply only until the first write.
    ''' </summary>
    Public Property MainHeight As [String]
        Get
            Return ReadRegistry("MainHeight", "1019")
        End Get
        Set(value As [String])
            WriteRegistry("MainHeight", value)
        End Set
    End Property

    Public Property MainWidth As [String]
        Get
            Return ReadRegistry("MainWidth", "1891")
        End Get
        Set(value As [String])
            WriteRegistry("MainWidth", value)
        End Set
    End Property

    Public Property MainTop As [String]
        Get
            Return ReadRegistry("MainTop", "0")
        End Get
        Set(value As [String])
            WriteRegistry("MainTop", value)
        End Set
    End Property

    Public Property MainLeft As [String]
        Get
            Return ReadRegistry("MainLeft", "0")
        End Get
        Set(value As [String])
            WriteRegistry("MainLeft", value)
        End Set
    End Property
    ''' <summary>
    ''' Stored and returned as plain text with no date parsing or validation. Callers do any
    ''' interpretation.
    ''' </summary>
    Public Property SubscriptionExpires As [String]
        Get
            Return ReadRegistry("SubscriptionExpires", "1970-01-01")
        End Get
        Set(value As [String])
            WriteRegistry("SubscriptionExpires", value)
        End Set
    End Property
    Public Property SelectedWatchList As [String]
        Get
            Return ReadRegistry("SelectedWatchList", "1")
        End Get
        Set(value As [String])
            WriteRegistry("SelectedWatchList", value)
        End Set
    End Property
    Public Property MarketAnnLastDays As [String]
        Get
            Return ReadRegistry("MarketAnnLastDays", "14")
        End Get
        Set(value As [String])
            WriteRegistry("MarketAnnLastDays", value)
        End Set
    End Property
    Public Property MarketAnnSelectedOptions As [String]
        Get
            Return ReadRegistry("MarketAnnSelectedOptions", "Last")
        End Get
        Set(value As [String])
            WriteRegistry("MarketAnnSelectedOptions", value)
        End Set
    End Property
    Public Property MarketAnnShowAllLanguages As Boolean
        Get
            Return CBool(ReadRegistry("MarketAnnShowAllLanguages", CStr(True)))
        End Get
        Set(value As Boolean)
            WriteRegistry("MarketAnnShowAllLanguages", CStr(value))
        End Set
    End Property
    ''' <summary>
    ''' Defaults to False, unlike the Boolean settings around it that default to True. The first
    ''' read stores "False".
    ''' </summary>
    Public Property IUseAutomaticUpdate As Boolean
        Get
            Return CBool(ReadRegistry("IUseAutomaticUpdate", CStr(False)))
        End Get
        Set(value As Boolean)
            WriteRegistry("IUseAutomaticUpdate", CStr(value))
        End Set
    End Property
    Public Property AutomaticUpdateInterval As [String]
        Get
            Return ReadRegistry("AutomaticUpdateInterval", "10")
        End Get
        Set(value As [String])

            WriteRegistry("AutomaticUpdateInterval", value)
        End Set
    End Property
    ''' <summary>
    ''' The default is read from cls_Globals.pathMetaStock at the moment of the first get. That
    ''' value is then stored, so later changes to the global no longer affect this setting.
    ''' </summary>
    Public Property MetaStockOutputDirectory As [String]
        Get
            Return ReadRegistry("MetaStockOutputDirectory", cls_Globals.pathMetaStock)
        End Get
        Set(value As [String])
            WriteRegistry("MetaStockOutputDirectory", value)
        End Set
    End Property
    Public Property UpdateMetaStockDailyData As [String]
        Get
            Return ReadRegistry("UpdateMetaStockDailyData", "1")
        End Get
        Set(value As [String])
            WriteRegistry("UpdateMetaStockDailyData", value)
        End Set
    End Property
    Public Property UpdateMetaStock15minData As [String]
        Get
            Return ReadRegistry("UpdateMetaStock15minData", "0")
        End Get
        Set(value As [String])
            WriteRegistry("UpdateMetaStock15minData", value)
        End Set
    End Property
    Public Property UpdateMetaStock1minData As [String]
        Get
            Return ReadRegistry("UpdateMetaStock1minData", "0")
        End Get
        Set(value As [String])
            WriteRegistry("UpdateMetaStock1minData", value)
        End Set
    End Property
    Public Property MetaStockUpdateDefaultValue As [String]
        Get
            Return ReadRegistry("MetaStockUpdateDefaultValue", "=")
        End Get
        Set(value As [String])
            WriteRegistry("MetaStockUpdateDefaultValue", value)
        End Set
    End Property
    Public Property UpdateMetastockWhenTickerChartUpdate As [String]
        Get
            Return ReadRegistry("UpdateMetastockWhenTickerChartUpdate", "0")
        End Get
        Set(value As [String])
            WriteRegistry("UpdateMetastockWhenTickerChartUpdate", value)
        End Set
    End Property
    ''' <summary>
    ''' An empty default means a missing or empty value is "seeded" with "" again and "" is
    ''' returned. Callers must treat "" as "not configured".
    ''' </summary>
    Public Property TickerChartPath As [String]
        Get
            Return ReadRegistry("TickerChartPath", "")
        End Get
        Set(value As [String])
            WriteRegistry("TickerChartPath", value)
        End Set
    End Property
    Public Property ServerPath As [String]
        Get
            Return ReadRegistry("ServerPath", "")
        End Get
        Set(value As [String])
            WriteRegistry("ServerPath", value)
        End Set
    End Property
    Public Property ShowWatchList As [String]
        Get
            Return ReadRegistry("ShowWatchList", "1")
        End Get
        Set(value As [String])
            WriteRegistry("ShowWatchList", value)
        End Set
    End Property
    Public Property ShowOtherIndicators As [String]
        Get
            Return ReadRegistry("ShowOtherIndicators", "0")
        End Get
        Set(value As [String])
            WriteRegistry("ShowOtherIndicators", value)
        End Set
    End Property
    Public Property ShowDataBox As [String]
        Get
            Return ReadRegistry("ShowDataBox", "1")
        End Get
        Set(value As [String])
            WriteRegistry("ShowDataBox", value)
        End Set
    End Property
    Public Property DataBoxHeight As [String]
        Get
            Return ReadRegistry("DataBoxHeight", "146")
        End Get
        Set(value As [String])
            WriteRegistry("DataBoxHeight", value)
        End Set
    End Property
    Public Property DataBoxWidth As [String]
        Get
            Return ReadRegistry("DataBoxWidth", "1073")
        End Get
        Set(value As [String])
            WriteRegistry("DataBoxWidth", value)
        End Set
    End Property
    Public Property DataBoxTop As [String]
        Get
            Return ReadRegistry("DataBoxTop", "0")
        End Get
        Set(value As [String])
            WriteRegistry("DataBoxTop", value)
        End Set
    End Property
    Public Property DataBoxLeft As [String]
        Get
            Return ReadRegistry("DataBoxLeft", "0")
        End Get
        Set(value As [String])
            WriteRegistry("DataBoxLeft", value)
        End Set
    End Property
    Public Property ShowChartValues As [String]
        Get
            Return ReadRegistry("ShowChartValues", "1")
        End Get
        Set(value As [String])
            WriteRegistry("ShowChartValues", value)
        End Set
    End Property
    Public Property ChartValuesHeight As [String]
        Get
            Return ReadRegistry("ChartValuesHeight", "300")
        End Get
        Set(value As [String])
            WriteRegistry("ChartValuesHeight", value)
        End Set
    End Property
    Public Property ChartValuesWidth As [String]
        Get
            Return ReadRegistry("ChartValuesWidth", "400")
        End Get
        Set(value As [String])
            WriteRegistry("ChartValuesWidth", value)
        End Set
    End Property
    Public Property ChartValuesTop As [String]
        Get
            Return ReadRegistry("ChartValuesTop", "0")
        End Get
        Set(value As [String])
            WriteRegistry("ChartValuesTop", value)
        End Set
    End Property
    Public Property ChartValuesLeft As [String]
        Get
            Return ReadRegistry("ChartValuesLeft", "0")
        End Get
        Set(value As [String])
            WriteRegistry("ChartValuesLeft", value)
        End Set
    End Property

    Public Property ShowAnn As [String]
        Get
            Return ReadRegistry("ShowAnn", "0")
        End Get
        Set(value As [String])
            WriteRegistry("ShowAnn", value)


        End Set
    End Property

    Public Property Ann_AnnID As [String]
        Get
            Return ReadRegistry("Ann_AnnID", "0")
        End Get
        Set(value As [String])
            WriteRegistry("Ann_AnnID", value)
        End Set
    End Property


    Public Property AnnDetailsHeight As [String]
        Get
            Return ReadRegistry("AnnDetailsHeight", "500")
        End Get
        Set(value As [String])
            WriteRegistry("AnnDetailsHeight", value)
        End Set
    End Property
    Public Property AnnDetailsWidth As [String]
        Get
            Return ReadRegistry("AnnDetailsWidth", "600")
        End Get
        Set(value As [String])
            WriteRegistry("AnnDetailsWidth", value)
        End Set
    End Property
    Public Property AnnDetailsTop As [String]
        Get
            Return ReadRegistry("AnnDetailsTop", "300")
        End Get
        Set(value As [String])
            WriteRegistry("AnnDetailsTop", value)
        End Set
    End Property
    Public Property AnnDetailsLeft As [String]
        Get
            Return ReadRegistry("AnnDetailsLeft", "500")
        End Get
        Set(value As [String])
            WriteRegistry("AnnDetailsLeft", value)
        End Set
    End Property
    Public Property LastLoadedChartTemplates As [String]
        Get
            Return ReadRegistry("LastLoadedChartTemplates", "")
        End Get
        Set(value As [String])
            WriteRegistry("LastLoadedChartTemplates", value)
        End Set
    End Property
    Public Property IgridCompaniesLayout As [String]
        Get
            Return ReadRegistry("IgridCompaniesLayout", "0")
        End Get
        Set(value As [String])
            WriteRegistry("IgridCompaniesLayout", value)
        End Set
    End Property
    Public Property IgridAnnouncementsLayout As [String]
        Get
            Return ReadRegistry("IgridAnnouncementsLayout", "0")
        End Get
        Set(value As [String])
            WriteRegistry("IgridAnnouncementsLayout", value)
        End Set
    End Property
    Public Property UpdateIntradayData As Boolean
        Get
            Return CBool(ReadRegistry("UpdateIntradayData", CStr(True)))
        End Get
        Set(value As Boolean)
            WriteRegistry("UpdateIntradayData", CStr(value))
        End Set
    End Property
    Public Property Update15minData As Boolean
        Get
            Return CBool(ReadRegistry("Update15minData", CStr(False)))
        End Get
        Set(value As Boolean)
            WriteRegistry("Update15minData", CStr(value))
        End Set
    End Property
    Public Property Update1minData As Boolean
        Get
            Return CBool(ReadRegistry("Update1minData", CStr(True)))
        End Get
        Set(value As Boolean)
            WriteRegistry("Update1minData", CStr(value))
        End Set
    End Property

    Public Property TickerChartTrendVersion As [String]
        Get
            Return ReadRegistry("TickerChartTrendVersion", "2.3.0.2")
        End Get
        Set(value As [String])
            WriteRegistry("TickerChartTrendVersion", value)
        End Set
    End Property
    Public Property ReadOldTechnicalDrawings As Boolean
        Get
            Return CBool(ReadRegistry("ReadOldTechnicalDrawings", CStr(True)))
        End Get
        Set(value As Boolean)
            WriteRegistry("ReadOldTechnicalDrawings", CStr(value))
        End Set
    End Property
    ''' <summary>
    ''' A comma-separated list kept as one string. The getter does not split or check it.
    ''' </summary>
    Public Property NewFlatFiles As [String]
        Get
            Return ReadRegistry("NewFlatFiles", "2,4,5")
        End Get
        Set(value As [String])
            WriteRegistry("NewFlatFiles", value)
        End Set
    End Property
    ''' <summary>
    ''' Uses Boolean.Parse, which accepts only "True" or "False" (case-insensitive, surrounding
    ''' spaces allowed). A stored "1" would throw here, while the CBool-based properties accept it.
    ''' </summary>
    Public Property EnableExceptionLogs As Boolean
        Get
            Return Boolean.Parse(ReadRegistry("EnableExceptionLogs", "True"))
        End Get
        Set(value As Boolean)
            WriteRegistry("EnableExceptionLogs", CStr(value))
        End Set
    End Property
    Public Property EnableUsageLogs As Boolean
        Get
            Return Boolean.Parse(ReadRegistry("EnableUsageLogs", "True"))
        End Get
        Set(value As Boolean)
            WriteRegistry("EnableUsageLogs", CStr(value))
        End Set
    End Property
    Public Property UserName As [String]
        Get
            Return ReadRegistry("UserName", "")
        End Get
        Set(value As [String])
            WriteRegistry("UserName", value)
        End Set
    End Property
    Public Property UserPassword As [String]
        Get
            Return ReadRegistry("UserPassword", "")
        End Get
        Set(value As [String])
            WriteRegistry("UserPassword", value)
        End Set
    End Property
    ''' <summary>
    ''' The getter returns whatever is stored, including "" on first use. Only the setter restricts
    ''' the values.
    ''' </summary>
    Public Property TickerChartLanguage As [String]
        Get
            Return ReadRegistry("TickerChartLanguage", "")
        End Get
        Set(value As [String])
            ' Normalises any code other than "ar" or "en" to "en". For example, setting "fr"
            ' stores "en". The comparison is case-sensitive, so "AR" also becomes "en".
            If Not value = "ar" And Not value = "en" Then
                value = "en"
            End If
            WriteRegistry("TickerChartLanguage", value)
        End Set
    End Property
    Public Property TickerChartLanguageIsSwitched As [String]
        Get
            Return ReadRegistry("TickerChartLanguageIsSwitched", "False")
        End Get
        Set(value As [String])
            WriteRegistry("TickerChartLanguageIsSwitched", value)
        End Set
    End Property
    ''' <summary>
    ''' A string flag ("0" or "1" by default), not a Boolean. It is compared as text by its callers.
    ''' </summary>
    Public Property IUseProxyServer As [String]
        Get
            Return ReadRegistry("IUseProxyServer", "0")
        End Get
        Set(value As [String])
            WriteRegistry("IUseProxyServer", value)
        End Set
    End Property
    Public Property ProxyServerName As [String]
        Get
            Return ReadRegistry("ProxyServerName", "")
        End Get
        Set(value As [String])
            WriteRegistry("ProxyServerName", value)
        End Set
    End Property
    Public Property ProxyServerUserName As [String]
        Get
            Return ReadRegistry("ProxyServerUserName", "")
        End Get
        Set(value As [String])
            WriteRegistry("ProxyServerUserName", value)
        End Set
    End Property
    ''' <summary>
    ''' Stored as decimal text and converted with CLng. Non-numeric text, or the empty string
    ''' returned after a read failure, makes the getter throw.
    ''' </summary>
    Public Property ProxyServerPort As Long
        Get
            Return CLng(ReadRegistry("ProxyServerPort", "80"))
        End Get
        Set(value As Long)
            WriteRegistry("ProxyServerPort", CStr(value))
        End Set
    End Property
    Public Property ProxyServerPassword As [String]
        Get
            Return ReadRegistry("ProxyServerPassword", "")
        End Get
        Set(value As [String])
            WriteRegistry("ProxyServerPassword", value)
        End Set
    End Property
    Public Property UseValueOfSharesInCalculatingVolume As String
        Get
            Return ReadRegistry("UseValueOfSharesInCalculatingVolume", "0")
        End Get
        Set(value As String)
            WriteRegistry("UseValueOfSharesInCalculatingVolume", value)
        End Set
    End Property

#End Region
#Region "live registry"
    ''' <summary>
    ''' From here on, most properties use the Live subkey, so they sit apart from the main settings.
    ''' The last property in this region is the exception.
    ''' </summary>
    Public Property DataBaseStatus As [String]
        Get
            Return ReadLiveRegistry("DataBaseStatus", "0")
        End Get
        Set(value As [String])
            WriteLiveRegistry("DataBaseStatus", value)
        End Set
    End Property
    Public Property OnDemand As [String]
        Get
            Return ReadLiveRegistry("OnDemand", "0")
        End Get
        Set(value As [String])
            WriteLiveRegistry("OnDemand", value)
        End Set
    End Property
    Public Property InternetConnectionStatus As [String]
        Get
            Return ReadLiveRegistry("InternetConnectionStatus", "0")
        End Get
        Set(value As [String])
            WriteLiveRegistry("InternetConnectionStatus", value)
        End Set
    End Property

    ''' <summary>
    ''' Stored as text and converted with CInt. The first read seeds "61234". A value outside the
    ''' Integer range makes the getter throw.
    ''' </summary>
    Public Property ChartCenterPort As Integer
        Get
            Return CInt(ReadLiveRegistry("ChartCenterPort", CStr(61234)))
        End Get
        Set(value As Integer)
            WriteLiveRegistry("ChartCenterPort", CStr(value))
        End Set
    End Property

    ''' <summary>
    ''' Same True/False text format as the main Boolean settings, kept under the Live subkey.
    ''' </summary>
    Public Property DatabaseDataIsOld As Boolean
        Get
            Return CBool(ReadLiveRegistry("DatabaseDataIsOld", CStr(False)))
        End Get
        Set(value As Boolean)
            WriteLiveRegistry("DatabaseDataIsOld", CStr(value))
        End Set
    End Property

    Public Property UpdateChartCenterMetaStockData As Boolean
        Get
            Return CBool(ReadLiveRegistry("UpdateChartCenterMetaStockData", CStr(False)))
        End Get
        Set(value As Boolean)
            WriteLiveRegistry("UpdateChartCenterMetaStockData", CStr(value))
        End Set
    End Property

    ''' <summary>
    ''' Persists a Hashtable as a single string in the form "key|value;key|value". For example,
    ''' {A:"1", B:"2"} is stored as "A|1;B|2" and reads back as the same two entries. The round trip
    ''' holds only if keys and values contain neither ";" nor "|".
    ''' </summary>
    Public Property HistoricalPricesHashTable() As Hashtable
        Get
            Dim res As New Hashtable
            Try
                Dim strprics() As String
                ' On first use this seeds an empty string. That yields one empty segment below,
                ' which is skipped, so the result is an empty table.
                Dim str As String = ReadLiveRegistry("HistoricalPricesHashTable", String.Empty)
                ' Split with no limit returns every segment. A trailing ";" adds an empty segment,
                ' and the length check below drops it.
                strprics = Split(str, ";", , CompareMethod.Binary)
                Dim ln As String
                For Each ln In strprics
                    Dim keyAndValue() As String = Split(ln, "|", , CompareMethod.Binary)
                    ' Only segments with exactly one "|" are kept. "A|1|2" or a bare "A" is
                    ' dropped without notice.
                    If keyAndValue.Length = 2 Then
                        ' Hashtable.Add throws on a duplicate key. The empty Catch then ends the
                        ' loop, and the entries added so far are returned with no error logged.
                        res.Add(keyAndValue(0), keyAndValue(1))
                    End If
                Next
            Catch ex2 As Exception
            End Try
            Return res
        End Get

        Set(value As Hashtable)
            Try
                ' Sized to the key count, so an empty table gives a zero-length array, and Join
                ' then stores "".
                Dim str(value.Keys.Count - 1) As String
                Dim count As Integer = 0
                ' Each key is cast to String, so a table with non-string keys throws and is not
                ' saved. The empty Catch hides this, and nothing is logged.
                For Each elm As String In value.Keys
                    str(count) = elm & "|" & value.Item(elm)
                    count += 1
                Next
                ' A value of Nothing joins as "key|", which reads back as the key with an
                ' empty-string value.
                Dim joinedEntries As String = Join(str, ";")

                WriteLiveRegistry("HistoricalPricesHashTable", joinedEntries)
            Catch ex2 As Exception
            End Try
        End Set
    End Property
    ''' <summary>
    ''' Same language-then-file logic as DefaultPage, using its own templates and the "Chart center"
    ''' folder. Unlike DefaultPage, the setter logs write errors instead of throwing them.
    ''' </summary>
    Public Property ChartCenterDefaultPage As String
        Get
            Dim defaultPageString = ProgramData.templates.default_page_chart_center

            If cls_Globals.language = "ar" Then
                defaultPageString = ProgramData.templates.default_page_chart_center_ar
            End If

            If System.IO.File.Exists(cls_Globals.pathTickerChart & "\Chart center\default_chart_center_page_new.txt") Then
                Return System.IO.File.ReadAllText(cls_Globals.pathTickerChart & "\Chart center\default_chart_center_page_new.txt")
            End If

            Return defaultPageString
        End Get
        Set(value As String)
            ' Errors such as a missing pathTickerChart folder or access denied are passed to
            ' cls_Globals.ErrorLog, so the caller gets no exception.
            Try
                Dim folder = cls_Globals.pathTickerChart & "\Chart center\"

                If Not System.IO.Directory.Exists(folder) Then
                    System.IO.Directory.CreateDirectory(folder)
                End If

                System.IO.File.WriteAllText(folder & "\default_chart_center_page.txt", value)
            Catch ex As Exception
                cls_Globals.ErrorLog(ex)
            End Try
        End Set
    End Property
    ''' <summary>
    ''' Uses the same "key|value;key|value" encoding, parsing and silent error handling as
    ''' HistoricalPricesHashTable, but its own Live value name. The two tables are stored
    ''' independently.
    ''' </summary>
    Public Property HistoricalPricesLoaderHashTable() As Hashtable
        Get
            Dim res As New Hashtable
            Try
                Dim strprics() As String
                Dim str As String = ReadLiveRegistry("HistoricalPricesLoaderHashTable", String.Empty)
                strprics = Split(str, ";", , CompareMethod.Binary)
                Dim ln As String
                For Each ln In strprics
                    Dim keyAndValue() As String = Split(ln, "|", , CompareMethod.Binary)
                    ' Segments that do not split into exactly two parts are skipped, as in
                    ' HistoricalPricesHashTable.
                    If keyAndValue.Length = 2 Then
                        res.Add(keyAndValue(0), keyAndValue(1))
                    End If
                Next
            Catch ex2 As Exception
            End Try
            Return res
        End Get

        Set(value As Hashtable)
            Try
                ' An empty table again stores "", which reads back as an empty Hashtable.
                Dim str(value.Keys.Count - 1) As String
                Dim count As Integer = 0
                For Each elm As String In value.Keys
                    str(count) = elm & "|" & value.Item(elm)
                    count += 1
                Next
                Dim joinedEntries As String = Join(str, ";")

                WriteLiveRegistry("HistoricalPricesLoaderHashTable", joinedEntries)
            Catch ex2 As Exception
            End Try
        End Set
    End Property
    ''' <summary>
    ''' The default is a Markets element with no children and DefaultMarket set to "0". It is stored
    ''' as raw text, with no XML checks on read or write.
    ''' </summary>
    Public Property ChartCenterAddMarketXML As [String]
        Get
            Return ReadLiveRegistry("ChartCenterAddMarketXML", "<Markets DefaultMarket=""0""></Markets>")
        End Get
        Set(value As [String])
            WriteLiveRegistry("ChartCenterAddMarketXML", value)
        End Set
    End Property
    ''' <summary>
    ''' Although it sits in the live region, this value is read and written under the main settings
    ''' key through ReadRegistry and WriteRegistry, not under the Live subkey.
    ''' </summary>
    Public Property DontShowWhatsNewVersionNumber As [String]
        Get
            Return ReadRegistry("DontShowWhatsNewVersionNumber", "")
        End Get
        Set(value As [String])
            WriteRegistry("DontShowWhatsNewVersionNumber", value)
        End Set
    End Property
#End Region
End Class
