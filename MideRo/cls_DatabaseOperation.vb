' Serves as the data-access layer over a flat-file store. On construction it unpacks the bundled
' files when needed, loads the market, company, category, split, announcement-index and watch-list
' tables from a cls_FlatDB manager, and starts a separate pass over the quote files. Lookup
' methods query those in-memory tables with DataTable.Select and return fixed fallbacks ("",
' "FFS", "0", False or empty tables) when nothing matches or an error is logged. Update methods
' parse pipe-separated text lines, change the matching table, call AcceptChanges and then assign
' the table back to the manager's property; quote lines are instead grouped per company and
' written through WriteQuotes. Chart reads go through GetCompanyData, which reads raw bars,
' applies split adjustment and regroups minute bars under a lock.
Imports MideRo.cls_Globals
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Management
Public Class cls_DatabaseOperation

    ''' <summary>
    ''' Flat-file manager created in the constructor. Every table below is read from it once there,
    ''' and every update method hands its table back to it through the matching property. The
    ''' caching thread started by ExtractDatabase also calls into this same instance.
    ''' </summary>
    Dim m_FlatDB_Manager As cls_FlatDB
    ''' <summary>
    ''' Each table starts as an empty object. If the constructor fails before the manager's tables
    ''' are assigned, lookups still have a table to query, and they end in their catch blocks or
    ''' fallback values instead of on a null reference.
    ''' </summary>
    Dim m_DtMarket As DataTable = New DataTable
    Dim m_DtCompany As DataTable = New DataTable
    Dim m_DtCategory As DataTable = New DataTable
    Dim m_DtSplit As DataTable = New DataTable
    Dim m_DtAnnouncementIndex As DataTable = New DataTable
    Dim m_WatchList As DataTable = New DataTable
    Dim m_WatchListItems As DataTable = New DataTable
    ''' <summary>
    ''' Lock object for the seven-argument GetCompanyData, so only one thread at a time runs its
    ''' read, adjust and regroup sequence. The other chart-data methods reach that code through the
    ''' five-argument overload.
    ''' </summary>
    Dim CompanyDataObject As New Object

#Region "DataTableProperties"

    ''' <summary>
    ''' Returns the market table held in the field itself, not a new one, so a caller's edits change
    ''' what later lookups and updates in this class see.
    ''' </summary>
    ReadOnly Property MarketTable() As DataTable
        Get
            Return m_DtMarket
        End Get
    End Property

    ''' <summary>
    ''' Same as MarketTable: the live company table that every company lookup below queries.
    ''' </summary>
    ReadOnly Property CompanyTable() As DataTable
        Get
            Return m_DtCompany
        End Get
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' The order matters: ExtractDatabase runs before any table is read, so on a first start or
    ''' after a flagged refresh the tables come from the newly unpacked files. An exception in the
    ''' body, including one from creating the manager, is logged rather than passed to the caller,
    ''' and every field not yet assigned keeps its empty initial table.
    ''' </summary>
    Public Sub New()

        Try
            m_FlatDB_Manager = New cls_FlatDB

            ExtractDatabase()

            m_DtMarket = m_FlatDB_Manager.Market
            m_DtCategory = m_FlatDB_Manager.Category
            m_DtCompany = m_FlatDB_Manager.Company
            m_DtSplit = m_FlatDB_Manager.Splits
            m_DtAnnouncementIndex = m_FlatDB_Manager.AnnouncementIndex
            m_WatchList = m_FlatDB_Manager.WatchList
            m_WatchListItems = m_FlatDB_Manager.WatchListItem
        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub

#End Region

#Region "Other Private Methods"

    ''' <summary>
    ''' Unpacks the bundled flat files into the database folder while the registry flag is
    ''' "_Flat_Files_", or when there is no database folder yet (the first start). The old
    ''' folder is deleted first so no stale file survives. The flag is cleared only after a
    ''' successful extraction, so a failed run repeats on the next start.
    ''' </summary>
    Private Sub ExtractDatabase()
        Try
            If RegistryManger.NewFlatFiles = "_Flat_Files_" OrElse Not Directory.Exists(flatDBPath) Then
                Dim pathTar As String = pathTickerChart & "\Resources\_FlatFiles_.zip"
                Dim pathDest As String = flatDBPath

                If Directory.Exists(pathDest) Then
                    Directory.Delete(pathDest, True)
                End If

                If ExtractTARArchive(pathTar, pathDest) Then
                    RegistryManger.NewFlatFiles = ""
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Try
            ' The caching pass starts even when extraction was skipped or failed. It runs on its
            ' own thread, so the constructor does not wait for every file and goes on to read the
            ' tables from the same manager while the pass is still running.
            Dim CachingThread As New Threading.Thread(AddressOf CacheFilesInMemory)
            CachingThread.Start()
        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Walks every *.DB file under the database folder, including subfolders, and asks the manager
    ''' for each qualifying file's first and last dates; nothing is returned or stored here. Any
    ''' exception, such as a missing folder, ends the whole pass and is logged.
    ''' </summary>
    Private Sub CacheFilesInMemory()
        Try
            Dim pathDest As String = flatDBPath
            Dim dirInfo As New DirectoryInfo(pathDest)

            Dim arrFiles() As FileInfo = dirInfo.GetFiles("*.DB", SearchOption.AllDirectories)

            For Each fFile As FileInfo In arrFiles
                ' Files whose byte length is not a multiple of 40 are skipped. A zero-length file
                ' passes this test, because 0 Mod 40 is 0.
                If fFile.Length Mod 40 = 0 Then
                    m_FlatDB_Manager.ReadFileFirstLastDate(fFile.FullName)
                End If
            Next
        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub

#End Region

#Region "Base Data"

    ''' <summary>
    ''' Decides index status from the English name field equalling "Indices" after trimming, not
    ''' from the temp_is_index flag that CompanyIsIndex reads. Only the first row with the ticker is
    ''' checked, so a ticker listed under several markets is judged by whichever row Select returns
    ''' first. Unknown tickers give False.
    ''' </summary>
    Public Function IsIndexByTicker(ByVal ticker As String) As Boolean
        Try
            Dim dr() As DataRow = m_DtCompany.Select("temp_ticker = '" & ticker & "'")
            If dr.Length > 0 Then ' the company exist in the database
                If (dr(0)("temp_company_name_e").ToString.Trim = "Indices") Then
                    Return True
                Else
                    Return False
                End If

            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Picks the English name when the global language is "en" and the temp_company_name_c column
    ''' for any other value. CStr on a DBNull name throws; the exception is logged and "" is
    ''' returned.
    ''' </summary>
    Public Function CompanyNameByTicker(ByVal ticker As String) As String
        Try
            Dim dr() As DataRow = m_DtCompany.Select("temp_ticker = '" & ticker & "'")
            If dr.Length > 0 Then ' the company exist in the database
                If language = "en" Then
                    Return CStr(dr(0)("temp_company_name_e"))
                Else
                    Return CStr(dr(0)("temp_company_name_c"))
                End If

            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return ""
    End Function

    ''' <summary>
    ''' Finds a market id by its abbreviation. CompanyInfoByTicker passes this value straight into
    ''' its company query, so for an unknown abbreviation that query selects only rows whose market
    ''' id is literally "FFS".
    ''' </summary>
    Public Function MarketIDByAbrv(ByVal marketAbrv As String) As String
        'return FFS if market/ or indice is from another site
        Try
            Dim dr As DataRow()
            dr = m_DtMarket.Select("temp_markt_abrv='" & marketAbrv & "'")
            If dr.Length > 0 Then
                Return dr(0)("temp_market_id")
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return "FFS"
    End Function

    ''' <summary>
    ''' Finds the market's general index: the first company row flagged "Y" as an index with sector
    ''' 0. It returns that row's id as text, or "FFS" when the market has none. GetDailyMaxDate and
    ''' GetCompanyGeneralIndexData use it to locate the market-wide series.
    ''' </summary>
    Public Function GetGeneralMarketID(ByVal tMarketID As Integer) As String
        'return FFS if market/ or indice is from another site
        Try
            Dim dr As DataRow()
            dr = m_DtCompany.Select("temp_market_id='" & tMarketID & "' and temp_is_index = 'Y' and temp_sector_id = 0")
            If dr.Length > 0 Then
                Return dr(0)("temp_company_id")
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return "FFS"
    End Function

    ''' <summary>
    ''' Returns the first non-index company ("N") in the given sector. Sector 0 never matches
    ''' because of the temp_sector_id &lt;&gt; 0 term, so GetSectorID's "0" fallback always leads
    ''' here to "FFS".
    ''' </summary>
    Public Function GetGeneralSectorCompanyID(ByVal sectorID As Integer) As String
        'return FFS if market/ or indice is from another site
        Try
            Dim dr As DataRow()
            dr = m_DtCompany.Select("temp_sector_id='" & sectorID & "' and temp_is_index = 'N' and temp_sector_id <> 0")
            If dr.Length > 0 Then
                Return dr(0)("temp_company_id")
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try


        Return "FFS"
    End Function

    ''' <summary>
    ''' Builds a display code as ticker, dot, market abbreviation. For ticker "ABC" in a market
    ''' whose abbreviation is "XY" the result is "ABC.XY". If the market row is missing, MarketAbrv
    ''' returns "" and the result ends with the dot, as in "ABC.".
    ''' </summary>
    Friend Function CompanyTicker(ByVal companyID As Integer) As String
        Try
            Dim drComp() As DataRow = m_DtCompany.Select("temp_company_id='" & companyID & "'")
            If drComp.Length > 0 Then
                Return drComp(0)("temp_ticker") & "." & MarketAbrv(drComp(0)("temp_market_id"))
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return ""
    End Function

    ''' <summary>
    ''' Ticker only, without the market suffix that CompanyTicker adds. GetMarketAnns uses it to
    ''' filter announcements by ticker.
    ''' </summary>
    Friend Function CompanySymbol(ByVal companyID As Integer) As String
        Try
            Dim drComp() As DataRow = m_DtCompany.Select("temp_company_id='" & companyID & "'")
            If drComp.Length > 0 Then
                Return drComp(0)("temp_ticker")
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return ""
    End Function

    Friend Function CompanyName(ByVal companyID As Integer) As String
        Try
            Dim drComp() As DataRow = m_DtCompany.Select("temp_company_id='" & companyID & "'")
            If drComp.Length > 0 Then
                If language = "en" Then
                    Return drComp(0)("temp_company_name_e")
                Else
                    Return drComp(0)("temp_company_name_c")
                End If

            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return ""
    End Function

    ''' <summary>
    ''' Reads the temp_is_index flag, and only the exact value "Y" counts. GetCompanyData uses this
    ''' result to decide whether an index's volume is replaced by its amount.
    ''' </summary>
    Friend Function CompanyIsIndex(ByVal companyID As Integer) As Boolean
        Try
            Dim drComp() As DataRow = m_DtCompany.Select("temp_company_id='" & companyID & "'")
            If drComp.Length > 0 Then
                If drComp(0)("temp_is_index") = "Y" Then
                    Return True
                Else
                    Return False
                End If

            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return False
    End Function

    Public Function IsMarketExist(ByVal tMarketID As Integer) As Boolean
        Try
            Dim dr As DataRow()
            dr = m_DtMarket.Select("temp_market_id='" & tMarketID & "'")
            If dr.Length > 0 Then ' the company exist in the database
                Return True
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Always returns the English region name, whatever the language setting, unlike GetMarketName,
    ''' which switches columns on the global language.
    ''' </summary>
    Public Function GetEnglishMarketName(ByVal lMarketID As Integer) As String
        Try
            Dim dr As DataRow()
            dr = m_DtMarket.Select("temp_market_id='" & lMarketID & "'")
            If dr.Length > 0 Then
                Return dr(0)("temp_region_name_e")
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return ""
    End Function

    ''' <summary>
    ''' Same English-name lookup, keyed by the market abbreviation instead of the id.
    ''' </summary>
    Public Function GetEnglishMarketName(ByVal marketAbrv As String) As String
        Try
            Dim dr As DataRow()
            dr = m_DtMarket.Select("temp_markt_abrv='" & marketAbrv & "'")
            If dr.Length > 0 Then
                Return dr(0)("temp_region_name_e")
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return ""
    End Function

    Public Function GetMarketName(ByVal lMarketID As Integer) As String
        Try
            Dim dr As DataRow()
            dr = m_DtMarket.Select("temp_market_id='" & lMarketID & "'")
            If dr.Length > 0 Then
                If language = "en" Then
                    Return dr(0)("temp_region_name_e")
                Else
                    Return dr(0)("temp_region_name_c")
                End If

            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return ""
    End Function

    ''' <summary>
    ''' Turns a market id into the abbreviation the flat-file manager uses to locate a market's
    ''' files. An unknown id gives "", and the quote writers skip any company for which that
    ''' happens.
    ''' </summary>
    Public Function MarketAbrv(ByVal marketID As Integer) As String
        Try
            Dim dr As DataRow()
            dr = m_DtMarket.Select("temp_market_id='" & marketID & "'")
            If dr.Length > 0 Then
                Return dr(0)("temp_markt_abrv")
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return ""
    End Function

    ''' <summary>
    ''' Returns the company's market id as text, or "FFS" for an unknown company. Callers that store
    ''' the result in an Integer, such as GetCompanyGeneralIndexData, then fail the conversion, log
    ''' the exception and return their empty arrays.
    ''' </summary>
    Public Function GetMarketID(ByVal tCompanyID As Integer) As String
        'return FFS if market/ or indice is from another site
        Try
            Dim dr As DataRow()
            dr = m_DtCompany.Select("temp_company_id='" & tCompanyID & "'")
            If dr.Length > 0 Then
                Return dr(0)("temp_market_id")
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return "FFS"
    End Function

    ''' <summary>
    ''' Returns "0" for an unknown company. When passed on to GetGeneralSectorCompanyID, that value
    ''' matches no row, because sector 0 is excluded there.
    ''' </summary>
    Public Function GetSectorID(ByVal companyID As Integer) As String
        Try
            Dim dr As DataRow()
            dr = m_DtCompany.Select("temp_company_id='" & companyID & "'")
            If dr.Length > 0 Then
                Return dr(0)("temp_sector_id")
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return "0"
    End Function

    ''' <summary>
    ''' Two lookups: company row to market id, then MarketAbrv. The insert and delete methods pass
    ''' company ids as text here, so a non-numeric id fails the Integer conversion at the call
    ''' itself, and the calling method's catch handles it, not this one.
    ''' </summary>
    Public Function GetMarketAbrv(ByVal tCompanyID As Integer) As String
        'return an empty string if the market/or indice is not found
        Try
            Dim dr As DataRow()
            dr = m_DtCompany.Select("temp_company_id='" & tCompanyID & "'")
            If dr.Length > 0 Then
                Return MarketAbrv(dr(0)("temp_market_id"))
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return ""
    End Function

    ''' <summary>
    ''' The flag column holds text, and only the exact string "True" counts, so "true" or "Y" read
    ''' as False. Unlike most lookups here, the market id is taken as a String.
    ''' </summary>
    Public Function HasFifteenMinutesData(ByVal tMarketID As String) As Boolean
        Try
            Dim dr As DataRow()
            dr = m_DtMarket.Select("temp_market_id='" & tMarketID & "'")
            If dr.Length > 0 AndAlso dr(0)("temp_has_fifteen_minutes") = "True" Then
                Return True
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return False
    End Function

    Public Function HasOneMinuteData(ByVal tMarketID As String) As Boolean
        Try
            Dim dr As DataRow()
            dr = m_DtMarket.Select("temp_market_id='" & tMarketID & "'")
            If dr.Length > 0 AndAlso dr(0)("temp_has_one_minute") = "True" Then
                Return True
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Returns the first row in table order, not the lowest id. The literal fallback is used only
    ''' when the market table is empty or reading it fails.
    ''' </summary>
    Public Function GetFirstMarketID() As String
        Try
            If m_DtMarket.Rows.Count > 0 Then
                Return m_DtMarket.Rows(0)("temp_market_id")
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return "TDWL"
    End Function

    ''' <summary>
    ''' With a blank abbreviation, every row for the ticker is returned, possibly from several
    ''' markets. Otherwise the abbreviation is first turned into a market id and both values must
    ''' match. When nothing matches, the result is an empty array rather than Nothing, so callers
    ''' can test Length.
    ''' </summary>
    Friend Function CompanyInfoByTicker(ByVal companyTicker As String, ByVal marketAbrv As String) As DataRow()
        Try
            'if there is no marketAbv load all data that have this ticker
            If marketAbrv.Trim = "" Then
                Dim ticker_data As DataRow() = m_DtCompany.Select("temp_ticker ='" & companyTicker & "'")
                If ticker_data.Length > 0 Then ' the company exist in the database
                    Return ticker_data
                End If
            Else
                ' load company info if the ticker and abrv are both available
                Dim marketID As String = Me.MarketIDByAbrv(marketAbrv)
                Dim ticker_data As DataRow() = m_DtCompany.Select("temp_ticker ='" & companyTicker & "' and temp_market_id='" & marketID & "'")
                If ticker_data.Length > 0 Then ' the company exist in the database
                    Return ticker_data
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return New DataRow() {}
    End Function

    ''' <summary>
    ''' Unlike CompanyInfoByTicker, this returns Nothing when the id is unknown.
    ''' GetAllCompaniesByMarketID tests for that to skip watch-list items whose company has been
    ''' removed.
    ''' </summary>
    Friend Function CompanyInfoByID(ByVal companyID As String) As DataRow
        Try
            Dim dr As DataRow()
            dr = m_DtCompany.Select("temp_company_id='" & companyID & "'")
            If dr.Length > 0 Then
                Return dr(0)
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Any order other than "ASC", in any letter case, becomes "DESC", so only those two keywords
    ''' reach the sort expression. GetCompanyData asks for ascending order and also hands these rows
    ''' back to its own caller.
    ''' </summary>
    Public Function GetCompanyDailySplits(ByVal tCompanyID As Integer, ByVal tOrder As String) As DataRow()
        Try
            If Not tOrder.ToUpper() = "ASC" Then
                tOrder = "DESC"
            End If

            Return m_DtSplit.Select("temp_company_id=" & tCompanyID, "temp_date " & tOrder.ToUpper())
        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return New DataRow() {}
    End Function

#End Region

#Region "Database Updates"

    ''' <summary>
    ''' Each CRLF-separated line must split into exactly five fields: id, temp_category_name_c,
    ''' temp_category_name_e, origin and a flag. Lines with any other count, such as a trailing
    ''' empty line, are ignored. A flag of "N" deletes an existing category and is dropped for an
    ''' unknown one; any other flag updates the existing row or adds a new one.
    ''' </summary>
    Public Sub InsertCategory(ByVal categoryInfo As String)
        Try
            Dim categoriesData() As String = Split(categoryInfo, vbNewLine)

            Dim drData As DataRow()
            Dim categoryData() As String
            Dim updateTransaction As Boolean = False
            For Each strCategory As String In categoriesData
                categoryData = Split(strCategory, "|")
                If categoryData.Length = 5 Then
                    ' Set for every well-formed line, even one that ends up changing nothing, so
                    ' the table is committed and handed back whenever at least one such line
                    ' arrived.
                    updateTransaction = True
                    drData = m_DtCategory.Select("temp_category_id='" & categoryData(0) & "'")
                    If drData.Length > 0 Then
                        If categoryData(4).Trim = "N" Then
                            m_DtCategory.Rows.Remove(drData(0))
                        Else
                            drData(0)("temp_category_name_c") = categoryData(1)
                            drData(0)("temp_category_name_e") = categoryData(2)
                            drData(0)("temp_category_name_origin") = categoryData(3)
                        End If

                    Else
                        If categoryData(4).Trim = "N" Then
                            Continue For
                        End If

                        Dim drNewCategory As DataRow
                        drNewCategory = m_DtCategory.NewRow()
                        drNewCategory("temp_category_id") = categoryData(0)
                        drNewCategory("temp_category_name_c") = categoryData(1)
                        drNewCategory("temp_category_name_e") = categoryData(2)
                        drNewCategory("temp_category_name_origin") = categoryData(3)
                        m_DtCategory.Rows.Add(drNewCategory)
                    End If
                End If

            Next
            ' implemented to divid writting data from reading stuff
            If updateTransaction Then
                ' AcceptChanges makes the removals final and marks all rows unchanged before the
                ' table is handed to the manager. An exception earlier in the loop skips both of
                ' these steps.
                m_DtCategory.AcceptChanges() ' confirm changes
                m_FlatDB_Manager.Category = m_DtCategory
            End If

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same scheme as InsertCategory, with nine fields: id, sector, ticker, market id,
    ''' temp_company_name_c, temp_company_name_e, category, is-index flag, and the "N" delete flag
    ''' last. For example, a line for id 5 ending in "N" removes company 5 if present; with any
    ''' other last field it rewrites all seven data columns or adds the company.
    ''' </summary>
    Public Sub InsertCompany(ByVal companyInfo As String)
        Try
            Dim companiesData() As String = Split(companyInfo, vbNewLine)

            Dim drData As DataRow()
            Dim companyData() As String
            Dim updateTransaction As Boolean = False
            For Each strCompany As String In companiesData
                companyData = Split(strCompany, "|")
                If companyData.Length = 9 Then
                    updateTransaction = True
                    drData = m_DtCompany.Select("temp_company_id='" & companyData(0) & "'")
                    If drData.Length > 0 Then
                        If companyData(8).Trim = "N" Then
                            m_DtCompany.Rows.Remove(drData(0))
                        Else
                            drData(0)("temp_sector_id") = companyData(1)
                            drData(0)("temp_ticker") = companyData(2)
                            drData(0)("temp_market_id") = companyData(3)
                            drData(0)("temp_company_name_c") = companyData(4)
                            drData(0)("temp_company_name_e") = companyData(5)
                            drData(0)("temp_category_id") = companyData(6)
                            drData(0)("temp_is_index") = companyData(7)
                        End If

                    Else
                        If companyData(8).Trim = "N" Then
                            Continue For
                        End If

                        Dim drNewCompany As DataRow
                        drNewCompany = m_DtCompany.NewRow()
                        drNewCompany("temp_company_id") = companyData(0)
                        drNewCompany("temp_sector_id") = companyData(1)
                        drNewCompany("temp_ticker") = companyData(2)
                        drNewCompany("temp_market_id") = companyData(3)
                        drNewCompany("temp_company_name_c") = companyData(4)
                        drNewCompany("temp_company_name_e") = companyData(5)
                        drNewCompany("temp_category_id") = companyData(6)
                        drNewCompany("temp_is_index") = companyData(7)
                        m_DtCompany.Rows.Add(drNewCompany)
                    End If
                End If

            Next
            ' implemented to divid writting data from reading stuff
            If updateTransaction Then
                m_DtCompany.AcceptChanges() ' confirm changes
                m_FlatDB_Manager.Company = m_DtCompany
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Lines have ten fields: a yyyy-MM-dd date, the company id, seven numeric columns parsed with
    ''' the invariant culture, and the "N" delete flag. A split is identified by its pair of date
    ''' and company id. The date is stored as an OLE Automation date number, so a date with no time
    ''' part becomes a whole number.
    ''' </summary>
    Public Sub InsertSplit(ByVal splitInfo As String)
        Try
            Dim splitData() As String = Split(splitInfo, vbNewLine)

            Dim drData As DataRow()
            Dim rowData() As String
            Dim updateTransaction As Boolean = False
            For Each data As String In splitData
                rowData = Split(data, "|")
                If rowData.Length = 10 Then
                    updateTransaction = True
                    Dim SplitDate As Double = Date.ParseExact(rowData(0).Trim, "yyyy-MM-dd", CultureInfo.InvariantCulture).ToOADate
                    drData = m_DtSplit.Select("temp_date='" & SplitDate & "' and temp_company_id='" & rowData(1) & "'")
                    If drData.Length > 0 Then
                        If rowData(9).Trim = "N" Then
                            m_DtSplit.Rows.Remove(drData(0))
                        Else
                            drData(0)("temp_P") = Single.Parse(rowData(2).Trim(), CultureInfo.InvariantCulture)
                            drData(0)("temp_O") = Single.Parse(rowData(3).Trim(), CultureInfo.InvariantCulture)
                            drData(0)("temp_S") = Single.Parse(rowData(4).Trim(), CultureInfo.InvariantCulture)
                            drData(0)("temp_F") = Single.Parse(rowData(5).Trim(), CultureInfo.InvariantCulture)
                            drData(0)("temp_L") = Single.Parse(rowData(6).Trim(), CultureInfo.InvariantCulture)
                            drData(0)("temp_volume") = Single.Parse(rowData(7).Trim(), CultureInfo.InvariantCulture)
                            drData(0)("temp_amount") = Single.Parse(rowData(8).Trim(), CultureInfo.InvariantCulture)

                        End If
                    Else
                        If rowData(9).Trim = "N" Then
                            Continue For
                        End If

                        Dim drNewSplit As DataRow
                        drNewSplit = m_DtSplit.NewRow()
                        drNewSplit("temp_date") = SplitDate
                        drNewSplit("temp_company_id") = Single.Parse(rowData(1).Trim(), CultureInfo.InvariantCulture)
                        drNewSplit("temp_P") = Single.Parse(rowData(2).Trim(), CultureInfo.InvariantCulture)
                        drNewSplit("temp_O") = Single.Parse(rowData(3).Trim(), CultureInfo.InvariantCulture)
                        drNewSplit("temp_S") = Single.Parse(rowData(4).Trim(), CultureInfo.InvariantCulture)
                        drNewSplit("temp_F") = Single.Parse(rowData(5).Trim(), CultureInfo.InvariantCulture)
                        drNewSplit("temp_L") = Single.Parse(rowData(6).Trim(), CultureInfo.InvariantCulture)
                        drNewSplit("temp_volume") = Single.Parse(rowData(7).Trim(), CultureInfo.InvariantCulture)
                        drNewSplit("temp_amount") = Single.Parse(rowData(8).Trim(), CultureInfo.InvariantCulture)

                        m_DtSplit.Rows.Add(drNewSplit)
                    End If

                    ' This is reached for updates, for deletions of an existing split and for
                    ' additions, but not for an "N" line with no matching split. The company is
                    ' then marked for a full rebuild under the daily, fifteen-minute and
                    ' one-minute interval keys "q_dy", "q_qh" and "q_mn", the same keys the quote
                    ' writers use.
                    Dim strMarketAbrv As String = GetMarketAbrv(rowData(1))
                    m_FlatDB_Manager.MarkThisCompanyForMetaStockFullUpdate(strMarketAbrv, rowData(1), "q_dy") 'mark day update for metastock
                    m_FlatDB_Manager.MarkThisCompanyForMetaStockFullUpdate(strMarketAbrv, rowData(1), "q_qh")
                    m_FlatDB_Manager.MarkThisCompanyForMetaStockFullUpdate(strMarketAbrv, rowData(1), "q_mn")

                End If

            Next
            ' implemented to divid writting data from reading stuff
            If updateTransaction Then
                m_DtSplit.AcceptChanges() ' confirm changes
                m_FlatDB_Manager.Splits = m_DtSplit
            End If

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Lines take the form market id|script, and unknown market ids are ignored. There is no change
    ''' flag here, so the market table is committed and handed back on every call, even when no line
    ''' matched.
    ''' </summary>
    Public Sub InsertScript(ByVal dataScript As String)
        Try
            Dim datasScript() As String = Split(dataScript, vbNewLine)

            Dim rowData() As String
            Dim marketData As DataRow()
            For Each data As String In datasScript
                rowData = Split(data, "|")
                If rowData.Length = 2 Then
                    marketData = m_DtMarket.Select("temp_market_id='" & rowData(0) & "'")
                    If marketData.Length > 0 Then
                        marketData(0)("temp_script") = rowData(1)
                    End If
                End If
            Next

            m_DtMarket.AcceptChanges() ' confirm changes
            m_FlatDB_Manager.Market = m_DtMarket

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Each line has four fields. Field 1 is a market id, field 2 the yyyy-MM-dd date to delete,
    ''' and field 3 either "*" for every company of that market or a star-separated list of company
    ''' ids. For each company the date is removed from the daily, fifteen-minute and one-minute
    ''' stores.
    ''' </summary>
    Public Sub DeleteData(ByVal dataDelete As String)
        Try
            Dim arrDeleteData() As String = Split(dataDelete, vbNewLine)

            Dim rowData() As String
            Dim tradingDates() As String

            Dim marketId As Integer
            Dim strMarketAbrv As String
            Dim deletingDate As Double
            Dim tradingDate As String
            Dim dtCompany As DataTable

            For Each delData As String In arrDeleteData

                rowData = Split(delData, "|")
                If rowData.Length = 4 Then
                    marketId = rowData(1).Trim()
                    strMarketAbrv = MarketAbrv(marketId)
                    deletingDate = DateTime.ParseExact(rowData(2).Trim(), "yyyy-MM-dd", CultureInfo.InvariantCulture).ToOADate ' format data to OADate
                    tradingDate = rowData(3).Trim()

                    ' With "*", the companies come from GetAllCompaniesByMarketID. Its CompanyID
                    ' column supplies the ids, and the market abbreviation looked up once above is
                    ' used for all of them.
                    If tradingDate = "*" Then 'delete every thing
                        dtCompany = GetAllCompaniesByMarketID(marketId)

                        For Each dr As DataRow In dtCompany.Rows
                            m_FlatDB_Manager.DeleteTradingDate(dr("CompanyID"), strMarketAbrv, cls_FlatDB.BaseInterval.Day, deletingDate)
                            m_FlatDB_Manager.DeleteTradingDate(dr("CompanyID"), strMarketAbrv, cls_FlatDB.BaseInterval.FifteenMinutes, deletingDate)
                            m_FlatDB_Manager.DeleteTradingDate(dr("CompanyID"), strMarketAbrv, cls_FlatDB.BaseInterval.OneMinute, deletingDate)
                        Next
                    Else
                        ' For example, "12*15*20" yields companies 12, 15 and 20. Each is looked
                        ' up for its own market abbreviation, so the list may include companies
                        ' outside the market given in field 1.
                        tradingDates = Split(tradingDate, "*")
                        For Each companyID As String In tradingDates
                            m_FlatDB_Manager.DeleteTradingDate(companyID, GetMarketAbrv(companyID), cls_FlatDB.BaseInterval.Day, deletingDate)
                            m_FlatDB_Manager.DeleteTradingDate(companyID, GetMarketAbrv(companyID), cls_FlatDB.BaseInterval.FifteenMinutes, deletingDate)
                            m_FlatDB_Manager.DeleteTradingDate(companyID, GetMarketAbrv(companyID), cls_FlatDB.BaseInterval.OneMinute, deletingDate)
                        Next
                    End If
                End If

            Next

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Daily quote batch. Each line has ten fields: date, company id, volume, amount, open, high,
    ''' low, close, a one-minute flag and an integer, parsed with the invariant culture. Rows are
    ''' gathered per company into a SortedList keyed by OADate, and each company's list is then
    ''' written in one WriteQuotes call under the "q_dy" interval key.
    ''' </summary>
    Public Sub InsertData(ByVal dataInsertUpdate As String)
        Try
            Dim dataUpdate As String() = dataInsertUpdate.Split(vbCrLf)
            Dim arrData() As String
            Dim oneMinuteData As Boolean
            Dim date_d, Volume, Amount As Double
            Dim CompanyID As Integer
            Dim Open, High, Low, Close As Single
            Dim iTemp As Integer
            ' build hash table
            Dim ht As New Hashtable
            Dim CompanyData As SortedList
            Dim TempCompanyData As SortedList
            Dim arrMarket As String
            For Each data As String In dataUpdate
                arrData = Split(data, "|")
                If arrData.Length = 10 Then
                    'only daily data have 10 items
                    Dim strDate As String = arrData(0).Trim()
                    ' Lines whose trimmed date is not exactly ten characters, the length of
                    ' yyyy-MM-dd, are skipped before any field is parsed.
                    If strDate.Length <> 10 Then
                        Continue For
                    End If
                    Dim dDate As Date = DateTime.ParseExact(strDate, "yyyy-MM-dd", CultureInfo.InvariantCulture)
                    date_d = dDate.ToOADate
                    CompanyID = arrData(1)
                    Volume = Double.Parse(arrData(2), CultureInfo.InvariantCulture)
                    Amount = Double.Parse(arrData(3), CultureInfo.InvariantCulture)
                    Open = Single.Parse(arrData(4), CultureInfo.InvariantCulture)
                    High = Single.Parse(arrData(5), CultureInfo.InvariantCulture)
                    Low = Single.Parse(arrData(6), CultureInfo.InvariantCulture)
                    Close = Single.Parse(arrData(7), CultureInfo.InvariantCulture)
                    ' Only an exact "N" after trimming gives False; a blank or any other text
                    ' gives True.
                    oneMinuteData = IIf(arrData(8).Trim = "N", False, True)
                    iTemp = Integer.Parse(arrData(9), CultureInfo.InvariantCulture)

                    ' When the global flag is "F", the close is recomputed from the four parsed
                    ' prices before the record is built, so every stored record already holds the
                    ' recomputed value.
                    If cls_Globals.isDataEncrypted = "F" Then ' handle old servers
                        Close = Open - Close + (Low - High)
                    End If

                    ' For duplicates within one batch, when a company already has a record at the
                    ' same OADate, the later line is dropped and the first one kept.
                    If Not ht.ContainsKey(CompanyID) Then
                        TempCompanyData = New SortedList
                        TempCompanyData.Add(date_d, New cls_FlatDB.TradingRecord(date_d, CompanyID, Open, High, Low, Close, Volume, Amount, oneMinuteData, iTemp))
                        ht.Add(CompanyID, TempCompanyData)
                    Else
                        CompanyData = ht(CompanyID)
                        If Not CompanyData.ContainsKey(date_d) Then
                            CompanyData.Add(date_d, New cls_FlatDB.TradingRecord(date_d, CompanyID, Open, High, Low, Close, Volume, Amount, oneMinuteData, iTemp))
                        End If
                    End If
                End If
            Next

            For Each key As Integer In ht.Keys
                arrMarket = GetMarketAbrv(key)
                ' A company id that is not in the company table gives an empty abbreviation, and
                ' its records are not written.
                If arrMarket.Trim = "" Then
                    Continue For
                End If
                m_FlatDB_Manager.WriteQuotes(key.ToString, arrMarket, "q_dy", CType(ht(key), SortedList))
            Next

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same parsing and grouping as InsertData, but the date must be exactly 19 characters in
    ''' yyyy-MM-dd HH:mm:ss form, so each OADate carries a time fraction, and records go to the
    ''' fifteen-minute store "q_qh". The integer field is converted with CInt, which follows the
    ''' current culture, instead of Integer.Parse with the invariant culture.
    ''' </summary>
    Public Sub InsertIntradayData(ByVal dataIntradayInsertUpdate As String)
        Try
            Dim dataUpdate As String() = dataIntradayInsertUpdate.Split(vbCrLf)
            Dim arrData() As String
            Dim oneMinuteData As Boolean
            Dim date_d, Volume, Amount As Double
            Dim CompanyID As Integer
            Dim Open, High, Low, Close As Single
            Dim iTemp As Integer
            ' build hash table
            Dim ht As New Hashtable
            Dim CompanyData As SortedList
            Dim TempCompanyData As SortedList
            Dim arrMarket As String
            For Each data As String In dataUpdate
                arrData = Split(data, "|")
                If arrData.Length = 10 Then
                    Dim strDate As String = arrData(0).Trim()
                    If strDate.Length <> 19 Then
                        Continue For
                    End If
                    Dim dDate As Date = DateTime.ParseExact(strDate, "yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
                    date_d = dDate.ToOADate
                    CompanyID = arrData(1)
                    Volume = Double.Parse(arrData(2), CultureInfo.InvariantCulture)
                    Amount = Double.Parse(arrData(3), CultureInfo.InvariantCulture)
                    Open = Single.Parse(arrData(4), CultureInfo.InvariantCulture)
                    High = Single.Parse(arrData(5), CultureInfo.InvariantCulture)
                    Low = Single.Parse(arrData(6), CultureInfo.InvariantCulture)
                    Close = Single.Parse(arrData(7), CultureInfo.InvariantCulture)
                    oneMinuteData = IIf(arrData(8).Trim = "N", False, True)
                    iTemp = CInt(arrData(9))

                    If cls_Globals.isDataEncrypted = "F" Then ' handle old servers
                        Close = Open - Close + (Low - High)
                    End If

                    If Not ht.ContainsKey(CompanyID) Then
                        TempCompanyData = New SortedList
                        TempCompanyData.Add(date_d, New cls_FlatDB.TradingRecord(date_d, CompanyID, Open, High, Low, Close, Volume, Amount, oneMinuteData, iTemp))
                        ht.Add(CompanyID, TempCompanyData)
                    Else
                        CompanyData = ht(CompanyID)
                        If Not CompanyData.ContainsKey(date_d) Then
                            CompanyData.Add(date_d, New cls_FlatDB.TradingRecord(date_d, CompanyID, Open, High, Low, Close, Volume, Amount, oneMinuteData, iTemp))
                        End If
                    End If

                End If
            Next

            For Each key As Integer In ht.Keys
                arrMarket = GetMarketAbrv(key)
                If arrMarket.Trim = "" Then
                    Continue For
                End If
                m_FlatDB_Manager.WriteQuotes(key.ToString, arrMarket, "q_qh", CType(ht(key), SortedList))
            Next

            ' Trimming runs once after all companies are written. It covers every market, with
            ' each market's daily maximum date as the reference.
            Me.DeleteDataExceededHistoricalLimits("q_qh")

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' One-minute batch. It is parsed and grouped like InsertIntradayData and written to "q_mn",
    ''' and each company's batch is then also used to rebuild its fifteen-minute bars, so data fed
    ''' only as one-minute records still produces "q_qh" bars.
    ''' </summary>
    Public Sub InsertIntraday1minData(ByVal dataInsertUpdate As String)
        Try
            Dim dataUpdate As String() = dataInsertUpdate.Split(vbCrLf)
            Dim arrData() As String
            Dim oneMinuteData As Boolean
            Dim date_d, Volume, Amount As Double
            Dim CompanyID As Integer
            Dim Open, High, Low, Close As Single
            Dim iTemp As Integer
            ' build hash table
            Dim ht As New Hashtable
            Dim CompanyData As SortedList
            Dim TempCompanyData As SortedList
            Dim arrMarket As String
            Dim LastOneMinuteData As SortedList
            Dim FifteenMinuteData As SortedList
            For Each data As String In dataUpdate
                arrData = Split(data, "|")
                If arrData.Length = 10 Then
                    Dim strDate As String = arrData(0).Trim()
                    If strDate.Length <> 19 Then
                        Continue For
                    End If
                    Dim dDate As Date = DateTime.ParseExact(strDate, "yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
                    date_d = dDate.ToOADate
                    CompanyID = arrData(1)
                    Volume = Double.Parse(arrData(2), CultureInfo.InvariantCulture)
                    Amount = Double.Parse(arrData(3), CultureInfo.InvariantCulture)
                    Open = Single.Parse(arrData(4), CultureInfo.InvariantCulture)
                    High = Single.Parse(arrData(5), CultureInfo.InvariantCulture)
                    Low = Single.Parse(arrData(6), CultureInfo.InvariantCulture)
                    Close = Single.Parse(arrData(7), CultureInfo.InvariantCulture)
                    oneMinuteData = IIf(arrData(8).Trim = "N", False, True)
                    iTemp = CInt(arrData(9))

                    If cls_Globals.isDataEncrypted = "F" Then ' handle old servers
                        Close = Open - Close + (Low - High)
                    End If

                    If Not ht.ContainsKey(CompanyID) Then
                        TempCompanyData = New SortedList
                        TempCompanyData.Add(date_d, New cls_FlatDB.TradingRecord(date_d, CompanyID, Open, High, Low, Close, Volume, Amount, oneMinuteData, iTemp))
                        ht.Add(CompanyID, TempCompanyData)
                    Else
                        CompanyData = ht(CompanyID)
                        If Not CompanyData.ContainsKey(date_d) Then
                            CompanyData.Add(date_d, New cls_FlatDB.TradingRecord(date_d, CompanyID, Open, High, Low, Close, Volume, Amount, oneMinuteData, iTemp))
                        End If
                    End If

                End If
            Next

            For Each key As Integer In ht.Keys
                arrMarket = GetMarketAbrv(key)
                If arrMarket.Trim = "" Then
                    Continue For
                End If
                ' 1- Update OneMinute Database
                m_FlatDB_Manager.WriteQuotes(key.ToString, arrMarket, "q_mn", CType(ht(key), SortedList))


                ' 2- Group 1 minute data into 15 minutes data
                LastOneMinuteData = m_FlatDB_Manager.ReadLastTradingDateRecords(key, arrMarket, cls_FlatDB.BaseInterval.OneMinute)
                ' The stored one-minute records of the last trading date and this batch are merged
                ' before grouping, so one fifteen-minute bar can combine minutes already on disk
                ' with minutes from this batch.
                FifteenMinuteData = DoFifteenMinutesGrouping(LastOneMinuteData, CType(ht(key), SortedList))
                ' The grouped bars are written under the "q_qh" interval key, the same one
                ' InsertIntradayData uses.
                m_FlatDB_Manager.WriteQuotes(key.ToString, arrMarket, "q_qh", FifteenMinuteData)
            Next

            ' Both stores are trimmed after the loop, one-minute first, each across every market.
            Me.DeleteDataExceededHistoricalLimits("q_mn")
            Me.DeleteDataExceededHistoricalLimits("q_qh")

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Merges stored and new one-minute records and folds them into fifteen-minute bars keyed by
    ''' bar-end OADate. When both lists hold the same minute, the stored record wins, because new
    ''' ones are added only for missing keys. Any exception is logged and an empty list is returned,
    ''' which the caller then passes to WriteQuotes.
    ''' </summary>
    Private Function DoFifteenMinutesGrouping(ByRef lastOneMinuteTradingDateRecords As SortedList, ByRef arrNewOneMinuteRecords As SortedList) As SortedList
        Try

            ' The SortedList constructor copies the stored entries into a new list, so adding the
            ' new minutes leaves the caller's list unchanged.
            Dim newSortedList As New SortedList(lastOneMinuteTradingDateRecords)

            ' combine the new one minute traiding records with lastOneMinuteTradingDateRecords across the list
            For Each tr As cls_FlatDB.TradingRecord In arrNewOneMinuteRecords.Values
                If Not newSortedList.ContainsKey(tr.dDate) Then
                    newSortedList.Add(tr.dDate, tr)
                End If
            Next

            Dim groupedRecords As New SortedList
            Dim tempTr As cls_FlatDB.TradingRecord
            Dim lastDate As Date = Date.MinValue

            'Again sort the combined one minute records again to guarantree that the dates 
            'are in  the same sequence as the database key and sort records according to 15 minutes check
            For Each tr As cls_FlatDB.TradingRecord In newSortedList.Values
                If tr.dDate < 1 Then Continue For
                Dim checkedDate As Date = Date.FromOADate(tr.dDate).AddMinutes(-1) ' Meta Stock Database 
                '15 Minutes which is 18:00 should represent all the one minutes from 17:45 to 18:00
                ' to achive that we need to substract one from minute in order to allow the proper 
                ' grouping algorithm represent the trading date correctly 
                checkedDate = checkedDate.AddMinutes(15 - checkedDate.Minute Mod 15)

                ' For example, 17:46 minus one minute is 17:45; 45 Mod 15 is 0, so 15 minutes are
                ' added and the bar ends at 18:00. 18:00 becomes 17:59 and gets 1 minute, also
                ' ending at 18:00, while 18:01 becomes 18:00 and moves to 18:15. The records are
                ' iterated in time order, so comparing with the previous bar end is enough to
                ' detect the same bar.
                If checkedDate = lastDate Then 'this trading date is already added and there are some more one minute data to group
                    ' Open stays from the first minute of the bar. High and low widen, close takes
                    ' the latest minute, and volume and amount accumulate; the updated record is
                    ' then stored back under its key.
                    With tempTr
                        .sHigh = Math.Max(.sHigh, tr.sHigh)
                        .sLow = Math.Min(.sLow, tr.sLow)
                        .sClose = tr.sClose
                        .dVolume += tr.dVolume
                        .dAmount += tr.dAmount
                    End With
                    groupedRecords(tempTr.dDate) = tempTr
                Else 'this trading date is not in the database add the new date with its data
                    ' A new bar starts from the first minute's record, with its dDate replaced by
                    ' the bar-end OADate, and that bar end becomes the value later minutes are
                    ' compared with.
                    tempTr = New cls_FlatDB.TradingRecord
                    tempTr = tr
                    tempTr.dDate = checkedDate.ToOADate
                    groupedRecords.Add(tempTr.dDate, tempTr)
                    lastDate = checkedDate
                End If
            Next

            Return groupedRecords

        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return New SortedList()
    End Function

    ''' <summary>
    ''' Reads announcement rows out of XML-like text with a regular expression instead of an XML
    ''' parser, so only rows whose attributes appear in exactly this order, with these character
    ''' sets, are picked up. If none match, nothing changes. Each announcement is indexed in
    ''' m_DtAnnouncementIndex by its Id, and its content is written to its own file through the
    ''' manager.
    ''' </summary>
    Public Sub InsertMarketAnn(ByVal dataInsertUpdate As String)
        Try
            Dim pattern As String = "<row Id=""([0-9A-Za-z]{1,32})"" Announcement_ID=""([0-9/\-: ]{8,19})"" Market_ABBR=""([0-9A-Za-z]{0,})"" Source=""([0-9a-zA-Z%]+)"" Symbol=""([0-9A-Za-z*]{0,})"" Src_CN=""([^""]{0,})"">(.*?)</row>"
            ' Singleline lets "." cross line breaks, so one row may span several lines. The lazy
            ' "(.*?)", the announcement's text, stops each match at the first "</row>" after the attributes.
            Dim rgxAnnouncement As New Text.RegularExpressions.Regex(pattern, Text.RegularExpressions.RegexOptions.Singleline)
            Dim matches As Text.RegularExpressions.MatchCollection = rgxAnnouncement.Matches(dataInsertUpdate)
            If matches.Count < 1 Then
                Return
            End If

            Dim Source, SRC_CN As String
            Dim Announcement_ID As Double
            Dim Ticker, Title, AnnSource, AnnURL, annID, action As String
            Dim drFound As DataRow()
            For Each m As Text.RegularExpressions.Match In matches
                annID = m.Groups(1).Value
                ' The Announcement_ID attribute holds a timestamp, which becomes the OADate in
                ' temp_ann_index_date that GetMarketAnns filters and sorts on. A value not in
                ' yyyy-MM-dd HH:mm:ss form throws here and ends the batch before AcceptChanges.
                Announcement_ID = DateTime.ParseExact(m.Groups(2).Value, "yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture).ToOADate
                Ticker = m.Groups(5).Value
                Title = m.Groups(6).Value
                AnnSource = m.Groups(7).Value
                AnnURL = m.Groups(8).Value
                SRC_CN = m.Groups(3).Value
                Source = m.Groups(4).Value
                action = m.Groups(9).Value
                ' A known Id has its content file rewritten; an unknown one gets a new index row
                ' plus its content file.
                drFound = m_DtAnnouncementIndex.Select("temp_market_announcement_id='" & annID & "'")
                If drFound.Length > 0 Then
                    If action = "N" Then
                        m_DtAnnouncementIndex.Rows.Remove(drFound(0))
                        m_FlatDB_Manager.DeleteAnnouncement(Source, SRC_CN, annID)
                    Else
                        m_FlatDB_Manager.WriteAnnouncement(Source, SRC_CN, annID, Title, AnnSource, AnnURL, "N")
                    End If
                Else
                    Dim drNewRecord As DataRow = m_DtAnnouncementIndex.NewRow
                    drNewRecord("temp_market_announcement_id") = annID ' ann_id for announcement db
                    drNewRecord("temp_ann_index_date") = Announcement_ID
                    drNewRecord("temp_ticker") = Ticker
                    ' The Src_CN attribute, not Market_ABBR, fills temp_market_abbr. Source fills
                    ' temp_source, which is the value GetMarketAnns compares with the language
                    ' setting.
                    drNewRecord("temp_market_abbr") = SRC_CN
                    drNewRecord("temp_source") = Source
                    m_DtAnnouncementIndex.Rows.Add(drNewRecord)
                    m_FlatDB_Manager.WriteAnnouncement(Source, SRC_CN, annID, Title, AnnSource, AnnURL, "N")
                End If
            Next


            m_DtAnnouncementIndex.AcceptChanges() ' confirm changes
            m_FlatDB_Manager.AnnouncementIndex = m_DtAnnouncementIndex

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the earliest subscription expiry in the registry. Each non-empty line is
    ''' pipe-separated, and its third field is either one of two keywords or a yyyy-MM-dd date. The
    ''' first keyword stores "never" and stops at once, the second only records that it was seen,
    ''' and every other value competes for the minimum.
    ''' </summary>
    Public Sub InsertSubscriptionExpiry(ByVal SubscriptionExpiryInfo As String)
        Try
            Dim arrLines() As String = SubscriptionExpiryInfo.Split(New String() {Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries)
            ' Dates in yyyy-MM-dd form compare correctly as plain strings, because every part is
            ' fixed-width and ordered from largest unit to smallest. This initial value sorts
            ' after any real date, so the first date seen replaces it. If no line carries a date,
            ' this initial value is what gets stored.
            Dim minimalDate As String = "9999-99-99"
            Dim bTickerChartSubscriptionExpiryDate As Boolean = False
            Dim bTickerChartFound As Boolean = False

            For Each strLine As String In arrLines

                Dim arrInfo() As String = Split(strLine, "|")

                ' A line with fewer than three fields throws here; the exception is logged and
                ' nothing after it is stored.
                If Trim(arrInfo(2)).ToUpper = "TICKERCHART" Then
                    RegistryManger.SubscriptionExpires = "never"
                    bTickerChartFound = True
                    Exit For
                End If

                If Trim(arrInfo(2)).ToUpper = "TICKERCHARTLIVE" Then 'TickerChartLive subscription
                    bTickerChartSubscriptionExpiryDate = True
                ElseIf Trim(arrInfo(2)) < minimalDate Then
                    minimalDate = Trim(arrInfo(2))
                End If

            Next

            If bTickerChartFound Then 'license includes tickerchart that has no expiry date
                Exit Sub
            End If

            If minimalDate = "" And bTickerChartSubscriptionExpiryDate Then
                RegistryManger.SubscriptionExpires = "never"
                Exit Sub
            End If

            If minimalDate <> "" Then
                RegistryManger.SubscriptionExpires = minimalDate
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Each entry takes the form type|abbreviation|value, all trimmed and upper-cased, so market
    ''' abbreviations in the table must be upper-case to match. Unknown types and unknown markets
    ''' are ignored, yet the market table is still committed and handed back on every call.
    ''' </summary>
    Public Sub UpdataTimeTag(ByVal arrTimeTagInfo() As String)
        Try
            Dim drMarket() As DataRow
            Dim arrTime() As String
            Dim timeTagType, marketAbrv, timeTagValue As String
            For Each timeTagInfo As String In arrTimeTagInfo
                arrTime = Split(timeTagInfo, "|")
                If arrTime.Length = 3 Then
                    timeTagType = Trim(arrTime(0)).ToUpper()
                    marketAbrv = Trim(arrTime(1)).ToUpper()
                    timeTagValue = Trim(arrTime(2)).ToUpper()
                    drMarket = m_DtMarket.Select("temp_markt_abrv='" & marketAbrv & "'")

                    If drMarket.Length > 0 Then
                        If timeTagType = "MARKET_LAST_DAILY_UPDATE" Then
                            drMarket(0)("temp_last_daily_update") = timeTagValue
                        ElseIf timeTagType = "MARKET_LAST_INTRADAY_UPDATE" Then
                            drMarket(0)("temp_last_fifteen_minutes_update") = timeTagValue
                        ElseIf timeTagType = "MARKET_LAST_INTRADAY_ONE_MINUTE_UPDATE" Then
                            drMarket(0)("temp_last_one_minute_update") = timeTagValue
                            drMarket(0)("temp_last_fifteen_minutes_update") = timeTagValue ' this has been added as a fix for TickerChartLive Zip files that might be old
                        End If

                    End If

                End If
            Next

            m_DtMarket.AcceptChanges() ' confirm changes
            m_FlatDB_Manager.Market = m_DtMarket
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

#End Region

#Region "WatchList Functions"

    ''' <summary>
    ''' Watch-list values such as "WL:7" give id 7. Anything that is not a number after removing the
    ''' prefix throws in CInt, and "" is returned.
    ''' </summary>
    Public Function WatchListName(ByVal selectedWatchList As String) As String
        Try
            ' watchlists are saved by their ids and not their placement indexes, ids won't change.
            Dim watchID As Integer = CInt(selectedWatchList.Replace("WL:", ""))

            Dim drWatchLists() As DataRow = m_WatchList.Select("temp_watchlist_id = '" & watchID.ToString & "'")
            If drWatchLists.Length > 0 Then
                Return drWatchLists(0)("temp_watchlist_name")
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return ""
    End Function

    ''' <summary>
    ''' Renames the list whose id follows "WL:", or creates it under that id when no such row
    ''' exists, so the caller chooses the id. Returns the id on success and 1 when any step throws.
    ''' </summary>
    Public Function AddRenameWatchList(ByVal selectedWatchListID As String, ByVal watchListName As String) As Integer
        Try
            ' watchlists are saved by their ids and not their placement indexes, ids won't change.
            Dim intWatchListID As Integer = CInt(selectedWatchListID.Replace("WL:", ""))

            Dim drWatchLists() As DataRow = m_WatchList.Select("temp_watchlist_id = '" & intWatchListID.ToString & "'")

            If drWatchLists.Length > 0 Then
                drWatchLists(0)("temp_watchlist_name") = watchListName
            Else
                Dim drNewWatchList As DataRow
                drNewWatchList = m_WatchList.NewRow()
                drNewWatchList("temp_watchlist_id") = intWatchListID.ToString
                drNewWatchList("temp_watchlist_name") = watchListName
                m_WatchList.Rows.Add(drNewWatchList)
            End If

            m_WatchList.AcceptChanges()
            m_FlatDB_Manager.WatchList = m_WatchList
            Return intWatchListID

        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return 1
    End Function

    ''' <summary>
    ''' An id with no row removes nothing but still commits the table and hands it back.
    ''' </summary>
    Public Sub DeleteWatchList(ByVal selectedWatchList As String)
        Try
            ' watchlists are saved by their ids and not their placement indexes, ids won't change.
            Dim intWatchListID As Integer = CInt(selectedWatchList.Replace("WL:", ""))
            Dim drWatchLists() As DataRow = m_WatchList.Select("temp_watchlist_id = '" & intWatchListID.ToString & "'")

            If drWatchLists.Length > 0 Then
                m_WatchList.Rows.Remove(drWatchLists(0))
            End If

            m_WatchList.AcceptChanges()
            m_FlatDB_Manager.WatchList = m_WatchList
        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Replaces a list's entire contents: its item rows are removed first, then the given items are
    ''' added in ArrayList order. Each element must be a String, because the loop variable is typed
    ''' String; the ArrayList itself is only read.
    ''' </summary>
    Public Sub FillWatchListItem(ByVal watchListID As String, ByRef watchListItems As ArrayList)
        Try
            watchListID = watchListID.Replace("WL:", "")
            'first delete every thing for the specified watch list
            Dim drWatchListsItems() As DataRow = m_WatchListItems.Select("temp_watchlist_id = '" & watchListID.ToString & "'")
            For Each dr As DataRow In drWatchListsItems
                m_WatchListItems.Rows.Remove(dr)
            Next

            ' now insert every thing in the list
            ' we should have no duplications here
            Dim itemIndex As Integer = 0
            ' New orders continue after the highest temp_item_order left in the whole item table,
            ' across all lists, once this list's rows are gone. For example, if the other lists
            ' top out at 7, three items get 8, 9 and 10; an empty table starts at 1.
            drWatchListsItems = m_WatchListItems.Select("", "temp_item_order desc")
            If drWatchListsItems.Length > 0 Then itemIndex = CInt(drWatchListsItems(0)("temp_item_order"))
            itemIndex += 1

            Dim drNewWatchListItem As DataRow
            Dim strItemID As String
            For Each strItemID In watchListItems
                drNewWatchListItem = m_WatchListItems.NewRow()
                drNewWatchListItem("temp_watchlist_id") = watchListID
                drNewWatchListItem("temp_item_id") = strItemID
                drNewWatchListItem("temp_item_order") = itemIndex
                m_WatchListItems.Rows.Add(drNewWatchListItem)
                itemIndex += 1
            Next

            m_WatchListItems.AcceptChanges()
            m_FlatDB_Manager.WatchListItem = m_WatchListItems
        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Removes only the first matching row; the item id is compared as text within the given list.
    ''' </summary>
    Public Sub RemoveCompanyFromWatchList(ByVal watchList As String, ByVal companyID As String)
        Try
            watchList = watchList.Replace("WL:", "")
            Dim drWatchLists() As DataRow = m_WatchListItems.Select("temp_watchlist_id = '" & watchList & "' and temp_item_id= '" & companyID & "'")
            If drWatchLists.Length > 0 Then
                m_WatchListItems.Rows.Remove(drWatchLists(0))
            End If

            m_WatchListItems.AcceptChanges()
            m_FlatDB_Manager.WatchListItem = m_WatchListItems
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the watch-list table held by this class itself, not a new one, so a caller's changes
    ''' reach the table that later calls commit and hand to the manager.
    ''' </summary>
    Public Function GetAllWatchLists() As DataTable
        Try
            Return m_WatchList
        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return New DataTable
    End Function

#End Region

#Region "Fillters"

    ''' <summary>
    ''' Returns the category name in the current language, or "" for an unknown id.
    ''' GetAllCompaniesByMarketID calls it once per output row.
    ''' </summary>
    Private Function CategoryName(ByVal categoryID As String) As String
        Try
            Dim drCategory() As DataRow
            drCategory = m_DtCategory.Select("temp_category_id='" & categoryID & "'")
            If drCategory.Length > 0 Then
                If language = "en" Then
                    Return drCategory(0)("temp_category_name_e")
                Else
                    Return drCategory(0)("temp_category_name_c")
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return ""
    End Function

    ''' <summary>
    ''' "WL:" ids list a watchlist in item order, skipping items whose company is no longer in the
    ''' company table. Other ids list every company of the market in table order. A new table is
    ''' built on each call.
    ''' </summary>
    Public Function GetAllCompaniesByMarketID(ByVal marketID As String) As DataTable
        Try
            Dim dt As DataTable = New DataTable
            ' The result schema is fixed here. GetAllCompanies copies it through Clone, so a
            ' column added here appears in its results too.
            dt.Columns.Add("CompanyID", GetType(Integer))
            dt.Columns.Add("CompanyName", GetType(String))
            dt.Columns.Add("CompanySymbol", GetType(String))
            dt.Columns.Add("CompanySymbolNew", GetType(String))

            dt.Columns.Add("MarketAbrv", GetType(String))
            dt.Columns.Add("CategoryID", GetType(Integer))
            dt.Columns.Add("CategoryName", GetType(String))
            dt.Columns.Add("IsIndex", GetType(Boolean))
            dt.AcceptChanges()

            Dim drSectors() As DataRow
            Dim drNew As DataRow
            Dim drCompany As DataRow, drCompany2 As DataRow
            ' The prefix is stripped: "WL:3" gives watchlist id 3.
            If marketID.StartsWith("WL:") Then 'watchlists
                marketID = marketID.Substring(3)
                drSectors = m_WatchListItems.Select("temp_watchlist_id='" & marketID & "' ", "temp_item_order asc")

                For Each drCompany In drSectors
                    ' In the watch-list branch, CompanyID comes from the item row and every other
                    ' column from the company row it points to.
                    drCompany2 = CompanyInfoByID(drCompany("temp_item_id"))
                    If drCompany2 Is Nothing Then
                        Continue For
                    End If

                    drNew = dt.NewRow
                    drNew("CompanyID") = drCompany("temp_item_id")
                    drNew("CompanySymbol") = drCompany2("temp_ticker")
                    If language = "en" Then
                        drNew("CompanyName") = drCompany2("temp_company_name_e")
                    Else
                        drNew("CompanyName") = drCompany2("temp_company_name_c")
                    End If

                    drNew("CompanySymbolNew") = drCompany2("temp_ticker")
                    drNew("MarketAbrv") = MarketAbrv(drCompany2("temp_market_id"))
                    drNew("CategoryID") = drCompany2("temp_category_id")
                    drNew("CategoryName") = CategoryName(drCompany2("temp_category_id"))
                    If drCompany2("temp_is_index") = "Y" Then
                        drNew("IsIndex") = True
                    Else
                        drNew("IsIndex") = False
                    End If
                    dt.Rows.Add(drNew)
                Next
            Else 'markets and indices
                ' The market id is compared as text. An unknown id yields an empty table with the
                ' full schema, not an error.
                drSectors = m_DtCompany.Select("temp_market_id='" & marketID & "' ")
                For Each drCompany In drSectors
                    drNew = dt.NewRow
                    drNew("CompanyID") = drCompany("temp_company_id")
                    drNew("CompanySymbol") = drCompany("temp_ticker")
                    If language = "en" Then
                        drNew("CompanyName") = drCompany("temp_company_name_e")
                    Else
                        drNew("CompanyName") = drCompany("temp_company_name_c")
                    End If

                    drNew("CompanySymbolNew") = drCompany("temp_ticker")
                    drNew("MarketAbrv") = MarketAbrv(drCompany("temp_market_id"))
                    drNew("CategoryID") = drCompany("temp_category_id")
                    drNew("CategoryName") = CategoryName(drCompany("temp_category_id"))
                    If drCompany("temp_is_index") = "Y" Then
                        drNew("IsIndex") = True

                    Else
                        drNew("IsIndex") = False

                    End If
                    dt.Rows.Add(drNew)
                Next
            End If

            dt.AcceptChanges()
            Return dt

        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return New DataTable
    End Function

    ''' <summary>
    ''' Filters the output of GetAllCompaniesByMarketID, so "WL:" ids work here as well. Conditions
    ''' are joined with "and": for companyName "AB", sector "0" and indicesOnly False, the filter is
    ''' CompanySymbol like '%AB%' and CategoryID &gt;= 0. An empty name adds no condition,
    ''' indicesOnly replaces the category test with IsIndex = True, and a sector other than "0" adds
    ''' an exact CategoryID match.
    ''' </summary>
    Public Function GetAllCompanies(ByVal companyName As String, ByVal marketID As String, ByVal sectorID As String, ByVal indicesOnly As Boolean) As DataTable
        Try
            Dim allSectors As DataTable = GetAllCompaniesByMarketID(marketID)
            Dim fillteredSectors As DataTable = New DataTable
            fillteredSectors = allSectors.Clone
            Dim arrFillters As ArrayList = New ArrayList
            If companyName <> "" Then
                ' Single quotes in the search text are doubled so the LIKE expression stays well
                ' formed. The match runs against the ticker column, not the name.
                arrFillters.Add("CompanySymbol like '%" & companyName.Replace("'", "''") & "%' ")
            End If
            If indicesOnly Then
                arrFillters.Add("IsIndex = True")
            Else
                arrFillters.Add("CategoryID >= 0")
            End If
            If sectorID <> "0" Then
                ' sectorID is inserted without quotes, so it must be numeric text; anything else
                ' makes Select throw, which is logged and gives an empty table.
                arrFillters.Add("CategoryID = " & sectorID & " ")
            End If

            Dim condations() As String = arrFillters.ToArray(GetType(String))
            Dim filters As String = Join(condations, " and " & vbCrLf)

            Dim drSectors As DataRow() = allSectors.Select(filters)
            For Each dr As DataRow In drSectors
                ' ItemArray copies the row's values into the clone, which has the same columns in
                ' the same order.
                fillteredSectors.Rows.Add(dr.ItemArray)
            Next

            fillteredSectors.AcceptChanges()
            Return fillteredSectors
        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return New DataTable
    End Function

    ''' <summary>
    ''' Returns the indices of the market or watch list, with no name or sector filter.
    ''' </summary>
    Public Function GetAllSectorsByMarketID(ByVal marketID As String, ByVal isIndex As String) As DataTable
        Try
            Return GetAllCompanies("", marketID, "0", True)
        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return New DataTable
    End Function

#End Region

#Region "TickerCharVersion"
    ''' <summary>
    ''' Scans the release-info file for the first line starting with the key and returns the text
    ''' after "=". The file is resolved against the process's current directory, which can differ
    ''' from the program folder. For example, "key=1.2.3" gives "1.2.3", but a value containing
    ''' another "=" splits into more than two parts and falls back; a missing file, a format error
    ''' or an absent key also gives the literal fallback.
    ''' </summary>
    Public Function GetTickerChartTrendVersion() As String
        'tickerchart-trend-versions
        Try
            Dim releaseInfoPath As String = Environment.CurrentDirectory & "\ReleaseInfo.txt"
            If Not System.IO.File.Exists(releaseInfoPath) Then
                Throw New Exception("ReleaseInfo.txt not exist")
            End If

            Dim arrAllLines() As String = System.IO.File.ReadAllLines(releaseInfoPath)
            For Each strLine As String In arrAllLines
                If strLine.StartsWith("tickerchart-trend-versions") Then
                    Dim arrVersion() As String = Split(strLine, "=")
                    If arrVersion.Length <> 2 Then Throw New Exception("a problem in version format")
                    Return arrVersion(1)
                End If
            Next

        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return "0.0.0.2"
    End Function
    ''' <summary>
    ''' Same lookup as GetTickerChartTrendVersion, with the other key and its own fallback literal.
    ''' </summary>
    Public Function GetTickerChartLiveVersion() As String
        'tickerchartlive-versions
        Try
            Dim releaseInfoPath As String = Environment.CurrentDirectory & "\ReleaseInfo.txt"
            If Not System.IO.File.Exists(releaseInfoPath) Then
                Throw New Exception("ReleaseInfo.txt not exist")
            End If

            Dim arrAllLines() As String = System.IO.File.ReadAllLines(releaseInfoPath)
            For Each strLine As String In arrAllLines
                If strLine.StartsWith("tickerchartlive-versions") Then
                    Dim arrVersion() As String = Split(strLine, "=")
                    If arrVersion.Length <> 2 Then Throw New Exception("a problem in version format")
                    Return arrVersion(1)
                End If
            Next

        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return "0.0.0.1"
    End Function
#End Region

#Region "Actions"

    ''' <summary>
    ''' Returns the live market table, which carries the last-update time tags that UpdataTimeTag
    ''' writes.
    ''' </summary>
    Public Function GetAllMarketsTimeTags() As DataTable
        Try
            Return m_DtMarket
        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return New DataTable
    End Function

    ''' <summary>
    ''' Produces a machine identifier. It prefers the physical-drive serial parsed from the helper
    ''' program's output, then the C: volume serial, each only when longer than five characters
    ''' after trimming; otherwise it returns "NotAvailable".
    ''' </summary>
    Public Function GetMachineSerialNumber() As String
        Try
            Dim physicalHD_Serial As String = GetHDSerial(pathTickerChart & "\pshsinfo.exe")
            Dim volume_Serial As String = GetVolumeSerial()

            Dim rgx As New System.Text.RegularExpressions.Regex("PHYSICALDRIVE0")
            If rgx.IsMatch(physicalHD_Serial) Then
                ' When the output mentions drive 0, the text from "Serial Number:" up to the first
                ' "zB\" is taken and the markers are stripped. If the search finds nothing, Value
                ' is empty, which then fails the length test and falls through to the volume
                ' serial.
                Dim m As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(physicalHD_Serial, "Serial Number:(.*?)zB\\")
                physicalHD_Serial = m.Value
                physicalHD_Serial = Replace(physicalHD_Serial, "Serial Number:", "")
                physicalHD_Serial = Replace(physicalHD_Serial, "zB", "")
                physicalHD_Serial = Replace(physicalHD_Serial, "\", "")
                physicalHD_Serial = Trim(physicalHD_Serial)
            End If

            volume_Serial = Trim(volume_Serial)

            If Not physicalHD_Serial Is Nothing AndAlso physicalHD_Serial.Length > 5 Then
                Return physicalHD_Serial
            End If

            If Not volume_Serial Is Nothing AndAlso volume_Serial.Length > 5 Then ' to be more sure that we are not returning some how corrupted data
                Return volume_Serial
            End If

        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return "NotAvailable"
    End Function

    ''' <summary>
    ''' Runs the given executable hidden, with no shell, and returns everything it writes to
    ''' standard output. The working directory is the path up to and including its last backslash.
    ''' Any start failure is logged and a fixed error text is returned.
    ''' </summary>
    Private Function GetHDSerial(ByVal _Path As String, Optional ByVal _Args As String = "") As String

        Try
            Dim pProcess As New Process()

            With pProcess
                With .StartInfo
                    .WorkingDirectory = _Path.Substring(0, _Path.LastIndexOf("\") + 1)
                    .FileName = .WorkingDirectory & _Path.Substring(_Path.LastIndexOf("\") + 1)
                    .CreateNoWindow = True
                    .UseShellExecute = False
                    .RedirectStandardOutput = True
                    .RedirectStandardError = True
                    .RedirectStandardInput = True
                    .Arguments = _Args
                End With

                Dim sReturn As String
                .Start()
                ' Output is read to the end before WaitForExit, so the child cannot stall on a
                ' full output pipe while this thread waits for it to exit.
                sReturn = .StandardOutput.ReadToEnd
                .WaitForExit()
                Return sReturn
            End With

        Catch ex As Exception
            ErrorLog(ex)
            Return "GetHDSerialError"
        End Try
    End Function

    ''' <summary>
    ''' Queries WMI for the C: logical disk's VolumeSerialNumber and reformats it with a hyphen. An
    ''' empty serial is returned unchanged. A failed query, or a serial shorter than the substrings
    ''' need, is logged and gives the literal fallback.
    ''' </summary>
    Public Function GetVolumeSerial() As String
        Try
            Dim disk As ManagementObject = New ManagementObject("win32_logicaldisk.deviceid=""c:""")
            disk.Get()
            Dim serial As String = disk("VolumeSerialNumber").ToString()
            If serial = String.Empty Then
                Return serial
            Else
                Return serial.Substring(0, 4) & "-" & serial.Substring(3, 4)
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return "AAAA-AAAA"
    End Function

    ''' <summary>
    ''' Imports one market from an exported database folder. The file name is the manager's MD5 of a
    ''' fixed key, and its bytes pass through EncryptDecryptData before being read as UTF-8. The
    ''' text must split on CRLF into exactly ten lines, one per column in the order assigned below;
    ''' any other count exits the Try and returns "". A market id that is already present is
    ''' returned without changes.
    ''' </summary>
    Public Function ImportMarket(ByVal dbDirectoryLocation As String) As String
        Try

            Dim strTempFilePath As String = dbDirectoryLocation & "\" & m_FlatDB_Manager.MD5("DBmarket")
            Dim encryptedContent() As Byte = IO.File.ReadAllBytes(strTempFilePath)
            m_FlatDB_Manager.EncryptDecryptData(encryptedContent)
            Dim content As String = Text.Encoding.UTF8.GetString(encryptedContent)
            Dim dataRows() As String = Split(content, vbCrLf)

            If dataRows.Length <> 10 Then Exit Try ' this if statment applySs to market.db files if this is not the current version
            ' check if current db contains the imported market
            Dim drFound() As DataRow = m_DtMarket.Select("temp_market_id='" & dataRows(0) & "'")

            If drFound.Length > 0 Then Return dataRows(0)

            ' add the market to the database (not session)
            Dim drNewMarket As DataRow = m_DtMarket.NewRow()

            drNewMarket("temp_market_id") = dataRows(0)
            drNewMarket("temp_markt_abrv") = dataRows(1)
            drNewMarket("temp_region_name_c") = dataRows(2)
            drNewMarket("temp_region_name_e") = dataRows(3)
            drNewMarket("temp_item_origin_value") = dataRows(4)

            drNewMarket("temp_last_daily_update") = dataRows(5)
            drNewMarket("temp_last_one_minute_update") = dataRows(6)
            drNewMarket("temp_last_fifteen_minutes_update") = dataRows(7)
            drNewMarket("temp_has_one_minute") = dataRows(8)
            drNewMarket("temp_has_fifteen_minutes") = dataRows(9)

            m_DtMarket.Rows.Add(drNewMarket)

            m_DtMarket.AcceptChanges() ' confirm changes
            m_FlatDB_Manager.Market = m_DtMarket
            Return dataRows(0)

        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return "" ' failed to add the market


    End Function

    ''' <summary>
    ''' Adds companies from the export's company file, eight pipe-separated fields per line, which
    ''' is the InsertCompany layout without the delete flag. Existing ids are left untouched, not
    ''' updated, and lines with another field count are skipped. Returns True even when nothing was
    ''' added, and False only when reading, decoding or a column assignment throws.
    ''' </summary>
    Public Function ImportCompany(ByVal dbDirectoryLocation As String) As Boolean
        ' returns true if the company data is already imported or successfully imported
        Try

            Dim strTempFilePath As String = dbDirectoryLocation & "\" & m_FlatDB_Manager.MD5("DBcompany")
            Dim encryptedContent() As Byte = IO.File.ReadAllBytes(strTempFilePath)
            m_FlatDB_Manager.EncryptDecryptData(encryptedContent)
            Dim content As String = Text.Encoding.UTF8.GetString(encryptedContent)
            Dim dataRows() As String = Split(content, vbCrLf)

            Dim dataCols() As String
            For Each row As String In dataRows
                dataCols = Split(row, "|")
                If dataCols.Length = 8 Then ' there are 8 columns for the table
                    Dim drFound() As DataRow = m_DtCompany.Select("temp_company_id='" & dataCols(0) & "'")
                    If drFound.Length <= 0 Then 'if the row does not already exists add it
                        Dim drNewCompany As DataRow = m_DtCompany.NewRow()

                        drNewCompany("temp_company_id") = dataCols(0)
                        drNewCompany("temp_sector_id") = dataCols(1)
                        drNewCompany("temp_ticker") = dataCols(2)
                        drNewCompany("temp_market_id") = dataCols(3)
                        drNewCompany("temp_company_name_c") = dataCols(4)
                        drNewCompany("temp_company_name_e") = dataCols(5)
                        drNewCompany("temp_category_id") = dataCols(6)
                        drNewCompany("temp_is_index") = dataCols(7)

                        m_DtCompany.Rows.Add(drNewCompany)
                    End If
                End If
            Next


            m_DtCompany.AcceptChanges() ' confirm changes
            m_FlatDB_Manager.Company = m_DtCompany

            Return True
        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Same as ImportCompany, for categories: four fields per line, with existing ids kept as they
    ''' are.
    ''' </summary>
    Public Function ImportCategory(ByVal dbDirectoryLocation As String) As Boolean
        ' returns true if the category data is already imported or successfully imported
        Try


            Dim strTempFilePath As String = dbDirectoryLocation & "\" & m_FlatDB_Manager.MD5("DBindustry")
            Dim encryptedContent() As Byte = IO.File.ReadAllBytes(strTempFilePath)
            m_FlatDB_Manager.EncryptDecryptData(encryptedContent)
            Dim content As String = Text.Encoding.UTF8.GetString(encryptedContent)
            Dim dataRows() As String = Split(content, vbCrLf)

            Dim dataCols() As String
            For Each row As String In dataRows
                dataCols = Split(row, "|")
                If dataCols.Length = 4 Then 'add if there are just 4 columns
                    Dim drFound() As DataRow = m_DtCategory.Select("temp_category_id='" & dataCols(0) & "'")
                    If drFound.Length <= 0 Then 'if the row does not already exists add it
                        Dim drNewCategory As DataRow = m_DtCategory.NewRow()
                        drNewCategory("temp_category_id") = dataCols(0)
                        drNewCategory("temp_category_name_c") = dataCols(1)
                        drNewCategory("temp_category_name_e") = dataCols(2)
                        drNewCategory("temp_category_name_origin") = dataCols(3)
                        m_DtCategory.Rows.Add(drNewCategory)
                    End If
                End If
            Next

            m_DtCategory.AcceptChanges() ' confirm changes
            m_FlatDB_Manager.Category = m_DtCategory
            Return True

        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Nine fields per line. Unlike InsertSplit, the date is already a number, an OADate, and there
    ''' is no delete flag. CDbl and CSng follow the current culture's number format, while
    ''' InsertSplit parses with the invariant culture.
    ''' </summary>
    Public Function ImportSplit(ByVal dbDirectoryLocation As String) As Boolean
        ' returns true if the split data is already imported or successfully imported
        Try


            Dim strTempFilePath As String = dbDirectoryLocation & "\" & m_FlatDB_Manager.MD5("DBsplit")
            Dim encryptedContent() As Byte = IO.File.ReadAllBytes(strTempFilePath)
            m_FlatDB_Manager.EncryptDecryptData(encryptedContent)
            Dim content As String = Text.Encoding.UTF8.GetString(encryptedContent)
            Dim dataRows() As String = Split(content, vbCrLf)

            Dim dataCols() As String
            For Each row As String In dataRows
                dataCols = Split(row, "|")
                If dataCols.Length = 9 Then
                    Dim drFound() As DataRow = m_DtSplit.Select("temp_date='" & CDbl(dataCols(0)) & "' and temp_company_id='" & dataCols(1) & "'")
                    If drFound.Length <= 0 Then 'if the row does not already exists add it
                        Dim drNewSplit As DataRow = m_DtSplit.NewRow()
                        drNewSplit("temp_date") = CDbl(dataCols(0))
                        drNewSplit("temp_company_id") = CSng(dataCols(1).Trim())
                        drNewSplit("temp_P") = CSng(dataCols(2).Trim())
                        drNewSplit("temp_O") = CSng(dataCols(3).Trim())
                        drNewSplit("temp_S") = CSng(dataCols(4).Trim())
                        drNewSplit("temp_F") = CSng(dataCols(5).Trim())
                        drNewSplit("temp_L") = CSng(dataCols(6).Trim())
                        drNewSplit("temp_volume") = CSng(dataCols(7).Trim())
                        drNewSplit("temp_amount") = CSng(dataCols(8).Trim())
                        m_DtSplit.Rows.Add(drNewSplit)
                    End If
                End If
            Next

            m_DtSplit.AcceptChanges() ' confirm changes
            m_FlatDB_Manager.Splits = m_DtSplit
            Return True

        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Quote files are not parsed here. The whole folder is handed to the manager's DirectoryCopy
    ''' with an empty second argument.
    ''' </summary>
    Public Function ImportData(ByVal dbDirectoryLocation As String) As Boolean
        Try
            m_FlatDB_Manager.DirectoryCopy(dbDirectoryLocation, "")
            Return True
        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return False
    End Function

#End Region

#Region "Announcements"

    ''' <summary>
    ''' Watchlist ids give an empty table. "Selected" filters by the company's ticker; "Last" matches the market's
    ''' abbreviation with LIKE and keeps announcements from the last lastDays days. Results come
    ''' newest first.
    ''' </summary>
    Public Function GetMarketAnns(ByVal viewOption As String, ByVal marketID As String, ByVal companyID As String, ByVal lastDays As Integer, ByVal showAllLanguages As Boolean) As DataTable
        Try
            If marketID.Length > 3 AndAlso marketID.Substring(0, 3) = "WL:" Then
                Return New DataTable
            End If

            Dim strQuery As String = ""
            If viewOption = "Selected" Then
                strQuery &= "temp_ticker = '" & CompanySymbol(companyID) & "'"
            ElseIf viewOption = "Last" Then
                ' For example, with the current OADate at 100.6 and lastDays 7, Floor(93.6) is 93,
                ' so announcements from day 93 onward are kept. The market is matched with LIKE
                ' but without wildcards, so it acts as an equality test unless the abbreviation
                ' holds % or _.
                strQuery &= "temp_market_abbr like '" & MarketAbrv(marketID) & "' and temp_ann_index_date >= " & CInt(Math.Floor(Date.Now.ToOADate() - lastDays))
            End If

            If Not showAllLanguages Then
                strQuery &= " and temp_source = '" & language & "'"
            End If

            Dim drRows() As DataRow = m_DtAnnouncementIndex.Select(strQuery, "temp_ann_index_date desc")
            Dim dtResults As DataTable = New DataTable

            dtResults.Columns.Add(New DataColumn("annHasSupplement", GetType(Boolean)))
            dtResults.Columns.Add(New DataColumn("annID", GetType(Double)))
            dtResults.Columns.Add(New DataColumn("annSymbol", GetType(String)))
            dtResults.Columns.Add(New DataColumn("annTitle", GetType(String)))


            dtResults.Columns.Add(New DataColumn("annSource", GetType(String)))
            dtResults.Columns.Add(New DataColumn("annURL", GetType(String)))

            Dim arrData() As String
            Dim drNew As DataRow
            dtResults.AcceptChanges()
            For Each dr As DataRow In drRows
                ' The content file's fields are separated by the global COLUMN_SEPERATOR. Exactly
                ' five fields are required, and field 4 holding "Y" marks a supplement.
                arrData = Split(m_FlatDB_Manager.ReadAnnouncement(dr("temp_source"), dr("temp_market_abbr"), dr("temp_market_announcement_id")), cls_Globals.COLUMN_SEPERATOR)
                If arrData.Length <> 5 Then 'company deleted do not add it to th list
                    Continue For
                End If

                drNew = dtResults.NewRow

                If arrData(4) = "Y" Then
                    drNew("annHasSupplement") = True
                Else ' nothing more to do
                    drNew("annHasSupplement") = False
                End If


                drNew("annID") = dr("temp_ann_index_date")
                drNew("annSymbol") = dr("temp_ticker")
                drNew("annTitle") = dr("temp_market_announcement_id")
                drNew("annSource") = arrData(1)
                drNew("annURL") = dr("temp_market_abbr")
                dtResults.Rows.Add(drNew)

            Next

            dtResults.AcceptChanges()
            Return dtResults


        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return New DataTable
    End Function

    ''' <summary>
    ''' Builds a one-row table for one announcement: index fields from the table row, and title,
    ''' source and URL from fields 1 to 3 of its content file. An unknown id, or a content file that
    ''' does not split into five fields, gives an empty table with no columns.
    ''' </summary>
    Public Function GetMarketAnn(ByVal annID As String) As DataTable
        Try

            Dim drRows() As DataRow = m_DtAnnouncementIndex.Select("temp_market_announcement_id ='" & annID & "'")
            If drRows.Length < 1 Then Return New DataTable
            Dim drResult As DataRow

            Dim dtResults As DataTable = New DataTable

            dtResults.Columns.Add(New DataColumn("annID", GetType(Double)))
            dtResults.Columns.Add(New DataColumn("annSymbol", GetType(String)))
            dtResults.Columns.Add(New DataColumn("annTitle", GetType(String)))


            dtResults.Columns.Add(New DataColumn("annSource", GetType(String)))
            dtResults.Columns.Add(New DataColumn("annURL", GetType(String)))
            dtResults.Columns.Add(New DataColumn("annDate", GetType(String)))
            dtResults.Columns.Add(New DataColumn("annLang", GetType(String)))
            dtResults.AcceptChanges()

            Dim arrData() As String = Split(m_FlatDB_Manager.ReadAnnouncement(drRows(0)("temp_source"), drRows(0)("temp_market_abbr"), drRows(0)("temp_market_announcement_id")), cls_Globals.COLUMN_SEPERATOR)
            If arrData.Length <> 5 Then
                Return New DataTable 'not equal to five means the file was not read successfully
            End If

            drResult = dtResults.NewRow
            drResult("annID") = drRows(0)("temp_market_announcement_id")
            drResult("annSymbol") = drRows(0)("temp_ticker")
            drResult("annTitle") = arrData(1)
            drResult("annSource") = arrData(2)
            drResult("annURL") = arrData(3)
            drResult("annDate") = drRows(0)("temp_ann_index_date")
            drResult("annLang") = drRows(0)("temp_market_abbr")
            dtResults.Rows.Add(drResult)

            dtResults.AcceptChanges()
            Return dtResults

        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return New DataTable
    End Function

    ''' <summary>
    ''' Rewrites an announcement's content file with its current fields 1 to 3 and "N" as the last
    ''' argument. The index row itself is not changed.
    ''' </summary>
    Public Sub UpdateMarketAnn(ByVal annID As Integer)
        Try
            Dim drRows() As DataRow = m_DtAnnouncementIndex.Select("temp_market_announcement_id ='" & annID & "'")
            If drRows.Length < 1 Then Exit Sub

            Dim arrData() As String = Split(m_FlatDB_Manager.ReadAnnouncement(drRows(0)("temp_source"), drRows(0)("temp_market_abbr"), drRows(0)("temp_market_announcement_id")), cls_Globals.COLUMN_SEPERATOR)
            If arrData.Length <> 5 Then
                Exit Sub 'not equal to five means the file was not read successfully
            End If
            ' this should not happen because the db file is already written however people may delete the file manually and this will create an exception
            m_FlatDB_Manager.WriteAnnouncement(drRows(0)("temp_source"), drRows(0)("temp_market_abbr"), annID, arrData(1), arrData(2), arrData(3), "N")


        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

#End Region

#Region "Data Aggregation"

    ''' <summary>
    ''' The market's newest daily date is taken from its general index, found through
    ''' GetGeneralMarketID, rather than from every company. Both OADates are seeded with today at
    ''' midnight, and whatever the last one holds after the manager call is returned. GetCompanyData
    ''' and DeleteDataExceededHistoricalLimits use it as their reference date.
    ''' </summary>
    Public Function GetDailyMaxDate(ByVal marketID As String) As Double  'return the max date of daily files
        Try
            Dim strGeneralMarketID As String = GetGeneralMarketID(marketID)
            Dim FirstdailyOADate As Double = Now.Date.ToOADate
            Dim LastDailyOADate As Double = Now.Date.ToOADate
            m_FlatDB_Manager.ReadFileFirstLastDate(strGeneralMarketID, MarketAbrv(marketID), "q_dy", FirstdailyOADate, LastDailyOADate)
            Return LastDailyOADate

        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return Now.Date.ToOADate 'returen now date even if there is an error (in order to avoid chart drawing exceptions)
    End Function

    ''' <summary>
    ''' Same as GetDailyMaxDate, reading the general index's one-minute ("q_mn") file.
    ''' </summary>
    Public Function GetOneMinuteMaxDate(ByVal marketID As String) As Double  'return the max date of one minute files
        Try
            Dim strGeneralMarketID As String = GetGeneralMarketID(marketID)
            Dim FirstdailyOADate As Double = Now.Date.ToOADate
            Dim LastDailyOADate As Double = Now.Date.ToOADate
            m_FlatDB_Manager.ReadFileFirstLastDate(strGeneralMarketID, MarketAbrv(marketID), "q_mn", FirstdailyOADate, LastDailyOADate)
            Return LastDailyOADate

        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return Now.Date.ToOADate 'returen now date even if there is an error (to avoid chart exceptions)
    End Function

    ''' <summary>
    ''' For every market, trims the given interval's files through NormalizeDBLargeFiles, with the
    ''' market's daily maximum date as the reference even for intraday intervals. An exception in
    ''' one market stops the loop for the markets after it.
    ''' </summary>
    Public Sub DeleteDataExceededHistoricalLimits(ByVal interval As String)

        Try
            For Each drMarket As DataRow In m_DtMarket.Rows
                m_FlatDB_Manager.NormalizeDBLargeFiles(CStr(drMarket("temp_markt_abrv")), interval, GetDailyMaxDate(drMarket("temp_market_id")))
            Next

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the chart series of the company's market-wide index along the chain company, market
    ''' id, general index id, GetCompanyData. No split rows are returned to the caller.
    ''' </summary>
    Public Function GetCompanyGeneralIndexData(ByVal companyID As Integer, ByVal companyPeriod As ChartControl.cls_Globals.EnumPeriods, ByVal companyInterval As ChartControl.cls_Globals.EnumIntervals, ByVal adjustedData As Boolean) As Double()()
        Try
            Dim marketID As Integer = GetMarketID(companyID)
            Dim generalCompanyID As String = GetGeneralMarketID(marketID)

            Return GetCompanyData(generalCompanyID, companyPeriod, companyInterval, adjustedData, Nothing)

        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return New Double()() {New Double() {}, New Double() {}, New Double() {}, New Double() {}, New Double() {}, New Double() {}}
    End Function

    ''' <summary>
    ''' Same chain through the sector: company, sector id, first non-index company of that sector,
    ''' then GetCompanyData.
    ''' </summary>
    Public Function GetCompanySectorData(ByVal companyID As Integer, ByVal companyPeriod As ChartControl.cls_Globals.EnumPeriods, ByVal companyInterval As ChartControl.cls_Globals.EnumIntervals, ByVal adjustedData As Boolean) As Double()()
        Try
            Dim sectorID As Integer = GetSectorID(companyID)
            Dim generalCompanyID As String = GetGeneralSectorCompanyID(sectorID)

            Return GetCompanyData(generalCompanyID, companyPeriod, companyInterval, adjustedData, Nothing)

        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return New Double()() {New Double() {}, New Double() {}, New Double() {}, New Double() {}, New Double() {}, New Double() {}}
    End Function

    ''' <summary>
    ''' Turns a period into a start date. The period maps to a number of calendar days counted back
    ''' from the market's newest daily date, and the seven-argument overload then reads from there
    ''' with 300 as its minimum record count.
    ''' </summary>
    Public Function GetCompanyData(ByVal companyID As Integer, ByVal companyPeriod As ChartControl.cls_Globals.EnumPeriods, ByVal companyInterval As ChartControl.cls_Globals.EnumIntervals, ByVal adjustedData As Boolean, ByRef rowSplits() As DataRow) As Double()()
        Try
            Dim marketID As String = GetMarketID(companyID)
            Dim strMarketAbrv As String = GetMarketAbrv(companyID)
            ' Periods not named in the Select Case below keep this one-year default.
            Dim iDays As Integer = 365
            Select Case companyPeriod
                Case ChartControl.cls_Globals.EnumPeriods.OneDay
                    iDays = 1
                Case ChartControl.cls_Globals.EnumPeriods.TwoDays
                    iDays = 2
                Case ChartControl.cls_Globals.EnumPeriods.ThreeDays
                    iDays = 3
                Case ChartControl.cls_Globals.EnumPeriods.OneWeek
                    iDays = 7
                Case ChartControl.cls_Globals.EnumPeriods.TwoWeeks
                    iDays = 14
                Case ChartControl.cls_Globals.EnumPeriods.OneMonth
                    iDays = 31
                Case ChartControl.cls_Globals.EnumPeriods.TwoMonths
                    iDays = 62
                Case ChartControl.cls_Globals.EnumPeriods.ThreeMonths
                    iDays = 93
                Case ChartControl.cls_Globals.EnumPeriods.SixMonths
                    iDays = 186
                Case ChartControl.cls_Globals.EnumPeriods.OneYear
                    iDays = 365
                Case ChartControl.cls_Globals.EnumPeriods.YTD, ChartControl.cls_Globals.EnumPeriods.TwoYears
                    iDays = 730
                Case ChartControl.cls_Globals.EnumPeriods.ThreeYears
                    iDays = 1095
                Case ChartControl.cls_Globals.EnumPeriods.FiveYears
                    iDays = 1825
                Case ChartControl.cls_Globals.EnumPeriods.TenYears
                    iDays = 3650
            End Select

            ' Quarterly and yearly bars are given at least two years of data, so shorter periods
            ' are widened to 730 days.
            If companyInterval = ChartControl.cls_Globals.EnumIntervals.Quarterly OrElse _
               companyInterval = ChartControl.cls_Globals.EnumIntervals.Yearly Then
                If iDays < 730 Then
                    iDays = 730
                End If
            End If

            ' All and WithoutPeriod override everything above with -1, which leaves
            ' firstRecordDate at -1 below.
            If (companyPeriod = ChartControl.cls_Globals.EnumPeriods.All) Or (companyPeriod = ChartControl.cls_Globals.EnumPeriods.WithoutPeriod) Then
                iDays = -1
            End If

            Dim firstdailyDate As Integer = CInt(Math.Floor(GetDailyMaxDate(marketID)))
            Dim firstRecordDate As Integer = -1
            If Not iDays <= -1 Then
                ' For example, a newest daily date of 500.0 and OneWeek give 500 - 7 + 1 = 494, so
                ' days 494 to 500 inclusive, seven days, are requested.
                firstRecordDate = firstdailyDate - iDays + 1 ' the extra one is some day account
            End If

            Return GetCompanyData(CStr(companyID), strMarketAbrv, companyInterval, firstRecordDate, adjustedData, rowSplits, 300)


        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return New Double()() {New Double() {}, New Double() {}, New Double() {}, New Double() {}, New Double() {}, New Double() {}}
    End Function

    ''' <summary>
    ''' Reads raw bars from the flat files, optionally adjusts them for splits, and for the minute
    ''' intervals listed below regroups them into wider bars. Every return path gives six arrays in
    ''' the order open, high, low, close, volume, date; on failure or with no data each one is
    ''' empty.
    ''' </summary>
    Public Function GetCompanyData(ByVal companyID As String, ByVal marketAbrv As String, ByVal companyInterval As ChartControl.cls_Globals.EnumIntervals, ByVal fromDate As Integer, ByVal adjustedData As Boolean, ByRef rowSplits() As DataRow, ByVal minRecordsCount As Integer) As Double()()
        SyncLock CompanyDataObject
            Try


                Dim arrDateOA As Double() = New Double() {}
                Dim arrOpen As Double() = New Double() {}
                Dim arrHigh As Double() = New Double() {}
                Dim arrLow As Double() = New Double() {}
                Dim arrClose As Double() = New Double() {}
                Dim arrVolume As Double() = New Double() {}
                Dim arrAmount As Double() = New Double() {}

                m_FlatDB_Manager.ReadTradingData(companyID, marketAbrv, companyInterval, fromDate, minRecordsCount, arrDateOA, arrOpen, arrHigh, arrLow, arrClose, arrVolume, arrAmount)

                Dim totalRows As Integer = arrDateOA.Length
                ' An empty read returns before splits are fetched, so rowSplits is then left as
                ' the caller passed it.
                If totalRows < 1 Then Return New Double()() {New Double() {}, New Double() {}, New Double() {}, New Double() {}, New Double() {}, New Double() {}}

                ' Split rows go back through rowSplits, oldest first, whether or not adjustment
                ' was requested.
                rowSplits = GetCompanyDailySplits(companyID, "ASC")
                If adjustedData Then
                    Dim splitFactor, splitDateOA As Double
                    Dim iIndex As Integer
                    For Each dr As DataRow In rowSplits
                        splitFactor = CDbl(dr("temp_P"))
                        splitDateOA = CDbl(dr("temp_date"))
                        ' Every bar strictly before a split date has its prices divided by that
                        ' split's temp_P and its volume multiplied by it; bars on or after the
                        ' date, and all amounts, stay as stored. For example, factor 2 turns a
                        ' close of 100 into 50 and a volume of 1000 into 2000, and a bar before
                        ' two splits with factors 2 and 3 ends up divided by 6.
                        For iIndex = 0 To totalRows - 1
                            If arrDateOA(iIndex) >= splitDateOA Then Continue For
                            arrOpen(iIndex) /= splitFactor
                            arrHigh(iIndex) /= splitFactor
                            arrLow(iIndex) /= splitFactor
                            arrClose(iIndex) /= splitFactor
                            arrVolume(iIndex) *= splitFactor
                        Next
                    Next

                End If

                ' For an index, when the registry setting asks for it, volume is replaced by the
                ' amount array. This happens after split adjustment, so the adjusted volumes are
                ' discarded.
                If CompanyIsIndex(companyID) AndAlso RegistryManger.UseValueOfSharesInCalculatingVolume Then
                    arrVolume = arrAmount
                End If
                Dim loopFactor As Integer = 1

                ' Daily, weekly, quarterly and yearly data are returned as read. Only the listed
                ' minute intervals are regrouped, and any interval not listed keeps loopFactor 1
                ' and is also returned unchanged.
                Select Case companyInterval
                    Case ChartControl.cls_Globals.EnumIntervals.Daily, ChartControl.cls_Globals.EnumIntervals.Weekly, ChartControl.cls_Globals.EnumIntervals.Quarterly, ChartControl.cls_Globals.EnumIntervals.Yearly
                        loopFactor = 1
                    Case ChartControl.cls_Globals.EnumIntervals.FiveMinutes
                        loopFactor = 5
                    Case ChartControl.cls_Globals.EnumIntervals.TenMinutes
                        loopFactor = 10
                    Case ChartControl.cls_Globals.EnumIntervals.TwentyMinutes
                        loopFactor = 20
                    Case ChartControl.cls_Globals.EnumIntervals.HalfHour
                        loopFactor = 30
                    Case ChartControl.cls_Globals.EnumIntervals.Hourly
                        loopFactor = 60
                End Select

                'no need to group data
                If loopFactor = 1 Then
                    Return New Double()() {arrOpen, arrHigh, arrLow, arrClose, arrVolume, arrDateOA}
                End If

                ' The arrays are sized totalRows + 1, enough for the worst case of one output bar
                ' per input bar, and are trimmed to the real count after the loop.
                Dim newArrDate_d(totalRows) As Double
                Dim newArrClose(totalRows) As Double
                Dim newArrHIGH(totalRows) As Double
                Dim newArrLOW(totalRows) As Double
                Dim newArrOPEN(totalRows) As Double
                Dim newArrVolume(totalRows) As Double
                Dim lastDate As Date = Date.MinValue
                Dim currentDate As Date = Date.MinValue
                Dim arrCounter As Integer = -1
                Dim iTemp As Integer

                For iTemp = 0 To totalRows - 1
                    currentDate = Date.FromOADate(arrDateOA(iTemp)).AddMinutes(-1) ' Meta Stock Database 
                    ' a bar which ends at 18:00 should represent all the one minutes up to 18:00
                    ' to achive that we need to substract one from minute in order to allow the proper 
                    ' grouping algorithm represent the trading date correctly 
                    currentDate = currentDate.AddMinutes(loopFactor - currentDate.Minute Mod loopFactor)
                    ' For example, with loopFactor 5, a bar at 10:03 becomes 10:02; 2 Mod 5 is 2,
                    ' so 3 minutes are added and it lands in the 10:05 bar. 10:05 becomes 10:04
                    ' and also lands in 10:05, while 10:06 becomes 10:05, gets 5 minutes and
                    ' starts the 10:10 bar. Input must be in time order, because only the previous
                    ' bar is compared.
                    If currentDate = lastDate Then 'this trading date is already added

                        newArrHIGH(arrCounter) = Math.Max(newArrHIGH(arrCounter), arrHigh(iTemp))
                        newArrLOW(arrCounter) = Math.Min(newArrLOW(arrCounter), arrLow(iTemp))
                        newArrClose(arrCounter) = arrClose(iTemp) 'set close to the last item
                        newArrVolume(arrCounter) += arrVolume(iTemp)
                    Else
                        arrCounter += 1
                        lastDate = currentDate
                        newArrOPEN(arrCounter) = arrOpen(iTemp)
                        newArrHIGH(arrCounter) = arrHigh(iTemp)
                        newArrLOW(arrCounter) = arrLow(iTemp)
                        newArrClose(arrCounter) = arrClose(iTemp)
                        newArrVolume(arrCounter) = arrVolume(iTemp)
                        newArrDate_d(arrCounter) = lastDate.ToOADate

                    End If
                Next

                ' arrCounter holds the last used index, so adding one gives the bar count that
                ' each array is trimmed to.
                arrCounter += 1
                ReDim Preserve newArrOPEN(arrCounter - 1)
                ReDim Preserve newArrHIGH(arrCounter - 1)
                ReDim Preserve newArrLOW(arrCounter - 1)
                ReDim Preserve newArrClose(arrCounter - 1)
                ReDim Preserve newArrVolume(arrCounter - 1)
                ReDim Preserve newArrDate_d(arrCounter - 1)

                Return New Double()() {newArrOPEN, newArrHIGH, newArrLOW, newArrClose, newArrVolume, newArrDate_d}

            Catch ex As Exception
                ErrorLog(ex)
            End Try

        End SyncLock

        Return New Double()() {New Double() {}, New Double() {}, New Double() {}, New Double() {}, New Double() {}, New Double() {}}
    End Function

    ''' <summary>
    ''' Returns True on the first market flagged "True", False when none is flagged or the table is
    ''' empty, and True if reading the table throws.
    ''' </summary>
    Public Function AnyMarketHasOneMinuteData() As Boolean
        Try
            For Each drMarket As DataRow In m_DtMarket.Rows
                If drMarket("temp_has_one_minute") = "True" Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Same scan as AnyMarketHasOneMinuteData over the fifteen-minute flag, with the same True
    ''' result on failure.
    ''' </summary>
    Public Function AnyMarketHasFifteenMinutesData() As Boolean
        Try
            For Each drMarket As DataRow In m_DtMarket.Rows
                If drMarket("temp_has_fifteen_minutes") = "True" Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return True
    End Function

#End Region

End Class
