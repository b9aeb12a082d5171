' Keeps a process-wide, in-memory cache of database rows in one shared DataSet and turns cached
' rows into business-object collections or named value lists for callers. A filtered load is keyed
' by table name plus where clause in CacheFilterHash. A hit, or a narrower filter over an already
' cached superset, reads rows straight from the DataSet; a miss first fetches from the database
' and merges the rows in. Product views, prices, components and icons have their own lookups that
' fetch missing numeric product ids on demand. Entries expire in one of three ways: a long timer
' that clears everything, a short polling timer that applies row-level changes listed in
' APP_DATA_CACHE_INFO, or watched ".cache" files whose last-write change expires one table or all
' of them. CacheFilterHash doubles as the lock for most changes to the DataSet and the hash.
Imports System.Data.SqlClient
Imports System.Reflection
Imports CommunicationLayer = CALNENIX.CommunicationLayer
Imports CALNENIX_Core = CALNENIX.API.Core
Imports SharedInterfaces = CALNENIX.Interfaces
Imports System.Runtime.CompilerServices
Imports Milerel.DataServices.Common.MilerelAPIIntegration
Imports System.Timers
Imports System.Text
Imports Milerel.Logging
Imports System.IO

''' <summary>
''' All state is Shared, so every instance sees the same cache, and the shared constructor runs
''' before the first use of any member.
''' </summary>
<Serializable()> _
Public Class CacheLoader
    Inherits BaseCache

    ''' <summary>
    ''' The next four constants are joined into configuration keys of the form
    ''' "Caching.&lt;setting&gt;.Value", for example "Caching.MonitoredKeys.Value".
    ''' </summary>
    Private Const CACHING As String = "Caching"
    Private Const FILE_MONITORING_ENABLED As String = "FileMonitoringEnabled"
    Private Const VALUE As String = "Value"
    Private Const MONITORED_KEYS As String = "MonitoredKeys"
    Private Const MONITORED_BASE_FOLDER As String = "MonitoredBaseFolder"
    Private Const NAME As String = "Name"
    ''' <summary>
    ''' Each monitored key maps to a file named after the key with this extension inside the
    ''' monitored folder, for example PRODUCT_PRICING.cache.
    ''' </summary>
    Private Const DEFAULT_CACHE_FILE_EXTENSION As String = ".cache"
    ''' <summary>
    ''' Name of the product view table inside CacheDataSet; rows are found in it by PRODUCT_ID, and
    ''' a PRODUCT_PRICING file change expires this table.
    ''' </summary>
    Private Const CALMEDOR_WPVIEW As String = "CALMEDOR_WEB_PRODUCT_VW"

    ''' <summary>
    ''' One DataTable per cached table name; rows from successive fetches are merged into the same
    ''' table, so it grows until that table or the whole cache is expired.
    ''' </summary>
    Private Shared CacheDataSet As New DataSet
    ''' <summary>
    ''' Maps an upper-cased "TABLE|where" key to the where clause that selects its rows from
    ''' CacheDataSet; a key's presence means those rows are already cached. The object is also the
    ''' lock for most DataSet changes.
    ''' </summary>
    Private Shared CacheFilterHash As New Dictionary(Of String, CacheKeyItem)
    ''' <summary>
    ''' Timer interval in milliseconds, settled once in the shared constructor.
    ''' </summary>
    Private Shared ExpireTimeOut As Integer
    ''' <summary>
    ''' Only one of the two timers is created, depending on the CDC setting; WithEvents lets the
    ''' Handles clauses below attach to whichever one exists.
    ''' </summary>
    Private Shared WithEvents Timer As System.Timers.Timer
    Private Shared WithEvents Timer_WithShortSpan As System.Timers.Timer
    ''' <summary>
    ''' UTC lower bound for the next change poll; each poll reads APP_DATA_CACHE_INFO rows added
    ''' after this time.
    ''' </summary>
    Private Shared LastAccessed As Nullable(Of DateTime)
    ''' <summary>
    ''' Price entries held outside the DataSet; they are cleared on full expiry and on expiry of the
    ''' product view, and trimmed per product through PricingKeysToExpire.
    ''' </summary>
    Public Shared ProductPriceCache As New Dictionary(Of String, YourPriceItem)
    ''' <summary>
    ''' For each product id, lists the ProductPriceCache keys that must be dropped when that
    ''' product's prices change.
    ''' </summary>
    Public Shared PricingKeysToExpire As New Dictionary(Of String, RelatedProductKeysContainer)

    ''' <summary>
    ''' Raised with a table name after that table is refreshed or expired, or with "ALL" after a
    ''' full clear; it can fire on timer, file-watcher or parallel-loop threads.
    ''' </summary>
    Public Shared Event RefreshCache(ByVal TableName As String)


    ''' <summary>
    ''' LastAccessed is set first so the first change poll reads only records added after start-up.
    ''' A missing or unparsable interval leaves ExpireTimeOut at 0. With CDC on, 0 becomes 180000 ms
    ''' (three minutes). With CDC off, any value below 1800000 ms (thirty minutes) is raised to it,
    ''' so a configured "60000" polls every minute with CDC on but clears every thirty minutes with
    ''' CDC off.
    ''' </summary>
    Shared Sub New()
        SetCacheLastAccessedTime()
        Dim CacheExpireTimeOutConfig As String = ApplicationSettings.GlobalConfigurationSettingsContainer.ConfigurationSettings.GetValue("ApplicationDataCache.PollingInterval.Value")
        Int32.TryParse(CacheExpireTimeOutConfig, ExpireTimeOut)
        Dim CDCEnabledStr As String = ApplicationSettings.GlobalConfigurationSettingsContainer.ConfigurationSettings.GetValue("ApplicationDataCache.CDCEnabled.Value")
        Dim CDCEnabled As Boolean = False
        Boolean.TryParse(CDCEnabledStr, CDCEnabled)
        If CDCEnabled Then
            If ExpireTimeOut = 0 Then
                ExpireTimeOut = 180000
            End If
            Timer_WithShortSpan = New Timers.Timer(ExpireTimeOut)
            Timer_WithShortSpan.Enabled = True
        Else
            If ExpireTimeOut < 1800000 Then
                ExpireTimeOut = 1800000
            End If
            Timer = New Timers.Timer(ExpireTimeOut)
            Timer.Enabled = True
        End If

        ' File monitoring is set up on its own and works the same whichever timer mode is active.
        SetupCacheFileMonitoring()
    End Sub
    Private Shared _logger As Logger = LogManager.GetCurrentClassLogger()


    ''' <summary>
    ''' Lock for file-change handling and for the product-id lists filled inside the parallel poll
    ''' loop.
    ''' </summary>
    Private Shared _SyncRoot As New Object
    ''' <summary>
    ''' One watcher per folder; every monitored file sits in the same base folder, so in practice
    ''' there is a single watcher.
    ''' </summary>
    Private Shared _monitoredFolderWatcher As Dictionary(Of String, FileSystemWatcher) = New Dictionary(Of String, FileSystemWatcher)
    ''' <summary>
    ''' Only changes to these full paths are acted on; other .cache files in the folder still raise
    ''' events but are ignored.
    ''' </summary>
    Private Shared _monitoredFiles As List(Of String) = New List(Of String)
    ''' <summary>
    ''' _ChangeTime and _ChangedFile hold the last handled change, so a burst of write events on one
    ''' file is handled only once.
    ''' </summary>
    Private Shared _ChangeTime As DateTime
    Private Shared _ChangedFile As String
    ''' <summary>
    ''' Set once by EnforceProductViewSchema and never reset, not even by ExpireAllCache.
    ''' </summary>
    Private Shared _IsProductViewSchemaEnforced As Boolean

    ''' <summary>
    ''' Does nothing unless Caching.FileMonitoringEnabled parses as True. Keys are split on commas
    ''' with empty entries dropped, so "ALL,,PRODUCT_PRICING" gives two keys. The folder must be
    ''' writable, or creatable when missing; otherwise monitoring is abandoned with a warning and no
    ''' watcher is created.
    ''' </summary>
    Private Shared Sub SetupCacheFileMonitoring()
        Dim _FileMonitoringFlag As Boolean = False

        _logger.Debug($"Getting the value of Config key {FILE_MONITORING_ENABLED}")
        Boolean.TryParse(ApplicationSettings.GlobalConfigurationSettingsContainer.ConfigurationSettings.GetValue($"{CACHING}.{FILE_MONITORING_ENABLED}.{VALUE}"), _FileMonitoringFlag)
        _logger.Debug($"Found FileMonitoringFlag is {_FileMonitoringFlag}")
        If _FileMonitoringFlag Then

            'setting up a list of products that is being monitored
            Dim _monitoredKeys As String = String.Empty
            _logger.Debug("Getting Monitored Keys for FileMonitoring")
            _monitoredKeys = ApplicationSettings.GlobalConfigurationSettingsContainer.ConfigurationSettings.GetValue($"{CACHING}.{MONITORED_KEYS}.{VALUE}")
            _logger.Debug($"Monitored Keys are {_monitoredKeys}")
            ' Splitting a missing value would fail, so the MonitoredKeys setting is expected to
            ' exist whenever monitoring is enabled.
            Dim monitoredKeyListArr As String() = _monitoredKeys.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)

            'setting up folder path for monitoring - check for its existence or creating it
            Dim monitoredFolderPath As String
            _logger.Debug("Getting Monitored Base Folder Path")
            monitoredFolderPath = ApplicationSettings.GlobalConfigurationSettingsContainer.ConfigurationSettings.GetValue($"{CACHING}.{MONITORED_BASE_FOLDER}.{VALUE}")
            Dim _writeAccess As Boolean = False
            If Directory.Exists(monitoredFolderPath) Then
                'directory exists so lets check if its accessible by writing and deleting a file in the directory
                Try
                    ' A random file name avoids clashing with existing files; writing and then
                    ' deleting it proves write and delete rights before any cache file is relied
                    ' on.
                    Dim testPath As String = Path.Combine(monitoredFolderPath, Path.GetRandomFileName())
                    File.WriteAllText(testPath, "test")
                    File.Delete(testPath)
                    _writeAccess = True
                Catch ex As Exception
                    _logger.WarnException($"Directory:{monitoredFolderPath} is not writable", ex)
                    _writeAccess = False
                End Try

            Else
                'path does not exist so lets create it
                Try
                    ' CreateDirectory also creates missing parent folders; a successful create
                    ' counts as write access without a test write.
                    Directory.CreateDirectory(monitoredFolderPath)
                    _writeAccess = True
                Catch ex As Exception
                    _logger.WarnException($"Directory:{monitoredFolderPath} cannot be created", ex)
                    _writeAccess = False
                End Try
            End If

            If Not _writeAccess Then
                _logger.Warn($"Cache Monitoring is enabled but the directory specified as MonitoredBaseFolder:{monitoredFolderPath} is not accessible for read/write or does not exist, Cache Monitoring will be disabled")
                Exit Sub
            End If

            Dim monitoredKey As String
            Dim CACHESection = ApplicationSettings.GlobalConfigurationSettingsContainer.ConfigurationSettings.GetSection(CACHING)
            'for each of the monitoredKey, lets setup the filePath and FileWatcher for each of those files
            For Each monitoredKey In monitoredKeyListArr
                _logger.Debug($"Getting File Path for Monitored Key: {monitoredKey}")
                Dim monitoredFilePath As String = String.Empty
                monitoredFilePath = Path.Combine(monitoredFolderPath, $"{monitoredKey}{DEFAULT_CACHE_FILE_EXTENSION}")
                _logger.Debug($"Found Item for Monitored Key: {monitoredKey}")

                'create file if it does not exist
                If Not File.Exists(monitoredFilePath) Then
                    ' An empty file is created so the watcher has something to report; later
                    ' writes to it, by any process, trigger expiry of the matching key.
                    Dim _stream As FileStream = File.Create(monitoredFilePath)
                    If _stream IsNot Nothing Then
                        _stream.Close()
                    End If
                End If
                If File.Exists(monitoredFilePath) Then
                    Dim fileDirectory1 As String = Path.GetDirectoryName(monitoredFilePath)
                    Dim _fileName As String = Path.GetFileName(monitoredFilePath)
                    _logger.Debug($"Got FolderPath:{fileDirectory1} and fileName:{_fileName} for setting up FSWatcher")
                    If Not _monitoredFolderWatcher.ContainsKey(fileDirectory1) Then
                        Dim fsw As FileSystemWatcher
                        ' The watcher filters on "*.cache" and is shared by every monitored file
                        ' in the folder; NotifyFilter is LastWrite only, so creates, renames and
                        ' deletes are not acted on.
                        fsw = New FileSystemWatcher(fileDirectory1, "*.cache")
                        With fsw
                            .InternalBufferSize = 64
                            .IncludeSubdirectories = False
                            .NotifyFilter = (NotifyFilters.LastWrite)
                            ' Changed events arrive on a thread-pool thread, apart from callers of
                            ' the load methods.
                            AddHandler .Changed, AddressOf FileSystemWatcher_Changed
                            .EnableRaisingEvents = True
                        End With
                        _monitoredFolderWatcher.Add(fileDirectory1, fsw)
                    End If

                    'ok the folder path was setup as monitored, but is this file one of the monitored keys, keep a list of the file path for event monitoring
                    If Not _monitoredFiles.Contains(monitoredFilePath) Then
                        _monitoredFiles.Add(monitoredFilePath)
                        _logger.Debug($"FSWatcher setup for ItemKey:{monitoredKey} & FilePath:{monitoredFilePath}")
                    End If

                End If

            Next

        End If

    End Sub

    ''' <summary>
    ''' Returns True only when monitoring is on, APIKey is one of the configured keys (an exact,
    ''' case-sensitive match), and its data is not cached. An empty DataSet always gives True for a
    ''' listed key. Otherwise "ALL" gives False, and "PRODUCT_PRICING" gives False when the product
    ''' view table is present, because pricing data lives in that table rather than a table named
    ''' PRODUCT_PRICING. Example: keys "ALL,PRODUCT_PRICING", key "PRODUCT_PRICING", DataSet holding
    ''' only CALMEDOR_WEB_PRODUCT_VW: False.
    ''' </summary>
    Private Shared Function GetCacheItemRefreshRequiredStatus(APIKey As String) As Boolean
        Dim _FileMonitoringFlag As Boolean = False
        Dim monitoredKeyListArr As String()
        Dim _monitoredKeys As String = String.Empty

        _logger.Debug($"Getting the value of Config key {FILE_MONITORING_ENABLED}")
        Boolean.TryParse(ApplicationSettings.GlobalConfigurationSettingsContainer.ConfigurationSettings.GetValue($"{CACHING}.{FILE_MONITORING_ENABLED}.{VALUE}"), _FileMonitoringFlag)
        _logger.Debug($"Found FileMonitoringFlag is {_FileMonitoringFlag}")
        If Not _FileMonitoringFlag Then
            Return False
        End If

        _logger.Debug("Getting Monitored Keys for FileMonitoring")
        _monitoredKeys = ApplicationSettings.GlobalConfigurationSettingsContainer.ConfigurationSettings.GetValue($"{CACHING}.{MONITORED_KEYS}.{VALUE}")
        _logger.Debug($"Monitored Keys are {_monitoredKeys}")
        monitoredKeyListArr = _monitoredKeys.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)

        'check to see whether we have to refresh cache or not
        If monitoredKeyListArr IsNot Nothing AndAlso monitoredKeyListArr.Contains(APIKey) Then
            If CacheDataSet Is Nothing OrElse CacheDataSet.Tables.Count = 0 Then
                Return True
            ElseIf CacheDataSet IsNot Nothing AndAlso CacheDataSet.Tables.Count > 0 AndAlso CacheDataSet.Tables(APIKey) Is Nothing Then
                If APIKey = "ALL" Then
                    Return False
                Else
                    If APIKey = "PRODUCT_PRICING" Then
                        If CacheDataSet.Tables.Contains(CALMEDOR_WPVIEW) Then
                            Return False
                        End If

                    End If
                    Return True
                End If

            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Maps a changed file to cache expiry: "ALL.cache" clears everything, and a file named after a
    ''' configured key expires the table of that name, with PRODUCT_PRICING expiring the product
    ''' view table instead. The path match ignores case, as does the key match.
    ''' </summary>
    Private Shared Sub FileSystemWatcher_Changed(ByVal sender As Object, ByVal e As FileSystemEventArgs)
        If e.ChangeType = WatcherChangeTypes.Changed Then
            If _monitoredFiles.Contains(e.FullPath, StringComparer.OrdinalIgnoreCase) Then
                Dim lastChangeTime As DateTime = _ChangeTime
                Dim currentTime As DateTime = Date.Now
                ' A repeat event for the same file within the same minute and less than two
                ' seconds after the last handled one is dropped. Example: last handled at
                ' 10:15:30, event at 10:15:31 is dropped, one at 10:15:32 is handled. The test
                ' compares clock fields, so 10:15:59 followed by 10:16:00 counts as a new change.
                If lastChangeTime.Date = currentTime.Date AndAlso
                    lastChangeTime.Hour = currentTime.Hour AndAlso
                    lastChangeTime.Minute = currentTime.Minute AndAlso
                    currentTime.Second < lastChangeTime.Second + 2 AndAlso
                    e.FullPath = _ChangedFile Then
                    Exit Sub
                Else
                    ' The debounce state is updated before the lock is taken, so events for the
                    ' same file that arrive while this one is still expiring are dropped.
                    _ChangedFile = e.FullPath
                    _ChangeTime = currentTime
                    SyncLock _SyncRoot
                        Dim cacheKeyMonitored As String = Path.GetFileNameWithoutExtension(e.FullPath)
                        If Common.Utilities.StringsEqual(cacheKeyMonitored, "ALL", True) Then
                            ExpireAllCache()
                        Else
                            Dim _monitoredKeys As String = String.Empty
                            ' The configured keys are read again here, so a change to
                            ' MonitoredKeys affects which files trigger expiry, though watchers
                            ' are only created at start-up.
                            _monitoredKeys = ApplicationSettings.GlobalConfigurationSettingsContainer.ConfigurationSettings.GetValue($"{CACHING}.{MONITORED_KEYS}.{VALUE}")
                            Dim monitoredKeyListArr As String() = _monitoredKeys.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)
                            For Each monitoredKey In monitoredKeyListArr
                                If Common.Utilities.StringsEqual(cacheKeyMonitored, monitoredKey, True) Then
                                    If Common.Utilities.StringsEqual(monitoredKey, "PRODUCT_PRICING", True) Then
                                        ExpireCacheItem(CALMEDOR_WPVIEW)
                                        Exit For
                                    Else
                                        ExpireCacheItem(monitoredKey)
                                        Exit For
                                    End If

                                End If
                            Next

                        End If
                    End SyncLock
                End If
            End If


        End If
    End Sub

    ''' <summary>
    ''' Returns a collection for cacheType filtered by params. The collection comes from
    ''' [Global].GetCollection and is made read-only; if it already holds items they are returned as
    ''' is and no filter or sort is applied. Otherwise rows are read from CacheDataSet, with a
    ''' database fetch first when no cached filter covers the request. AdditionalFilter always
    ''' narrows the database fetch, but it narrows the rows read from the cache only when
    ''' ApplyAdditionalFilterOnCacheDataset is True.
    ''' </summary>
    Public Shared Function LoadBOCFromCache(ByVal cacheType As Type, ByVal params() As CacheFilterItem, ByVal SortPropertyInfo() As ISortPropertyInfo, ByVal AdditionalFilter As String, Optional ByVal ApplyAdditionalFilterOnCacheDataset As Boolean = False) As CALNENIX_Core.IBusinessObjectCollection
        ' When params carry no OrganizationId or OrganizationUnitId (matched ignoring case),
        ' "STARTUP" is used for both.
        Dim organizationId As String = "STARTUP"
        Dim organizationUnitId As String = "STARTUP"

        If params IsNot Nothing Then
            For Each param As CacheFilterItem In params
                If param.DataProperty.ToLower() = "organizationid" Then
                    organizationId = CStr(param.Value)
                ElseIf param.DataProperty.ToLower() = "organizationunitid" Then
                    organizationUnitId = CStr(param.Value)
                End If
            Next
        End If

        Dim boCollection As CALNENIX_Core.IBusinessObjectCollection = [Global].GetCollection(organizationId, organizationUnitId, cacheType, cacheType.FullName, Nothing)
        boCollection.SetCollectionReadOnly()
        If boCollection.Count > 0 Then
            Return boCollection
        End If

        Dim fltr As New CALNENIX_Core.Filter(boCollection.Schema)
        If params IsNot Nothing Then
            For Each param As CacheFilterItem In params
                ' Params with a null or empty value are left out of the filter, so they neither
                ' narrow the query nor appear in the cache key.
                If Not String.IsNullOrEmpty(CStr(param.Value)) Then
                    fltr.Add(param.DataProperty, param.DataOperator, CStr(param.Value))
                End If
            Next
        End If

        Dim whereClauseWithoutAdditionalFilter As String = fltr.WhereClause(False)
        ' The key is "table|where", upper-cased with both parentheses turned into "|". For table
        ' PRODUCT and a where clause "(SUBSYSTEM = 'MTG')" it is "PRODUCT||SUBSYSTEM = 'MTG'|".
        ' The key is built before AdditionalFilter is added, so requests that differ only in
        ' AdditionalFilter share one cache entry.
        Dim filterHashKey As String = (boCollection.Schema.TableName & "|" & whereClauseWithoutAdditionalFilter).ToUpper().Replace("(", "|").Replace(")", "|")
        Dim additionalFilterItem As CALNENIX_Core.FilterItem = Nothing
        If Not String.IsNullOrEmpty(AdditionalFilter) Then
            ' The additional filter is added only so the database fetch below includes it; it is
            ' removed again after the fetch so the stored where clause stays the base one.
            additionalFilterItem = New CALNENIX_Core.FilterItem(AdditionalFilter)
            fltr.Add(additionalFilterItem)
        End If

        ' The database is queried only when neither an exact key nor a broader cached key covers
        ' this filter.
        If Not SmartFindHashKey(filterHashKey, whereClauseWithoutAdditionalFilter) Then
            PopulateDataCache(boCollection.Schema, fltr, filterHashKey, AdditionalFilter)
        End If

        If additionalFilterItem IsNot Nothing Then
            fltr.Remove(additionalFilterItem)
        End If

        Dim rows As DataRow()
        If Not String.IsNullOrEmpty(AdditionalFilter) AndAlso ApplyAdditionalFilterOnCacheDataset Then
            ' The stored where clause is ANDed with AdditionalFilter, each in parentheses, so an
            ' OR inside either one cannot widen the other.
            rows = CacheDataSet.Tables(boCollection.Schema.TableName).Select(String.Format("({0}) and ({1})", CacheFilterHash(filterHashKey).WhereClause, AdditionalFilter), GetSortString(SortPropertyInfo, boCollection.Schema))
        Else
            rows = CacheDataSet.Tables(boCollection.Schema.TableName).Select(CacheFilterHash(filterHashKey).WhereClause, GetSortString(SortPropertyInfo, boCollection.Schema))
        End If

        ' Only root entries, those made by an actual database fetch, record access times; entries
        ' derived by SmartFindHashKey do not.
        If CacheFilterHash(filterHashKey).IsRoot Then
            CacheFilterHash(filterHashKey).LastAccessed = DateTime.Now
        End If

        ' Rows come out in the order given by the sort string, and each becomes one business
        ' object built from that row.
        For Each row As DataRow In rows
            boCollection.Add(CreateNew(boCollection.ItemType, boCollection, row))
        Next

        Return boCollection
    End Function

    ''' <summary>
    ''' Overload with no additional filter; rows are read from the cache using the base where clause
    ''' only.
    ''' </summary>
    Public Shared Function LoadBOCFromCache(ByVal cacheType As Type, ByVal params() As CacheFilterItem, ByVal SortPropertyInfo() As ISortPropertyInfo) As CALNENIX_Core.IBusinessObjectCollection
        Return LoadBOCFromCache(cacheType, params, SortPropertyInfo, String.Empty, False)
    End Function

    ''' <summary>
    ''' Builds a DataTable sort expression from the sort properties, mapping each property name to
    ''' its column name. Example: Name ascending and Date descending give "NAME,DATE DESC" when
    ''' those are the column names. A direct value property is tried first, then FindAll. An unknown
    ''' property throws, and a null array gives an empty string, which means no sort.
    ''' </summary>
    Private Shared Function GetSortString(ByVal SortPropertyInfo() As ISortPropertyInfo, ByVal schema As CALNENIX_Core.ISchema) As String
        If SortPropertyInfo Is Nothing Then
            Return String.Empty
        End If

        Dim propInfo As CALNENIX_Core.IValuePropertyInfo
        Dim sortStrings(SortPropertyInfo.Length - 1) As String

        For i As Integer = 0 To SortPropertyInfo.Length - 1
            Dim sortInfo As ISortPropertyInfo = SortPropertyInfo(i)
            If schema IsNot Nothing Then
                propInfo = CType(schema.ValueProperties(sortInfo.PropertyName), CALNENIX_Core.IValuePropertyInfo)
                If propInfo Is Nothing Then
                    propInfo = CType(schema.FindAll(sortInfo.PropertyName), CALNENIX_Core.IValuePropertyInfo)
                End If
                If propInfo IsNot Nothing Then
                    If sortInfo.SortDirection = Enumerations.SortDirection.Descending Then
                        sortStrings(i) = String.Format("{0} DESC", propInfo.ColumnName)
                    Else
                        sortStrings(i) = propInfo.ColumnName
                    End If
                Else
                    Throw New Exception(String.Format("Personify Exception: Property {0} cannot be found.", sortInfo.PropertyName))
                End If
            End If
        Next

        Return String.Join(",", sortStrings)
    End Function

    ''' <summary>
    ''' Handles the long timer used when CDC is off: every interval drops all cached data, which is
    ''' then re-fetched on demand.
    ''' </summary>
    Private Shared Sub CleanUpCache(sender As Object, e As ElapsedEventArgs) Handles Timer.Elapsed
        ExpireAllCache()
    End Sub

    ''' <summary>
    ''' Setting this changes only the stored value; the timer built in the shared constructor keeps
    ''' the interval it was created with.
    ''' </summary>
    Public Shared Property CacheExpireInterval() As Integer
        Get
            Return ExpireTimeOut
        End Get
        Set(ByVal value As Integer)
            ExpireTimeOut = value
        End Set
    End Property

    ''' <summary>
    ''' Tables, filter keys and price dictionaries are cleared inside one lock, so a reader holding
    ''' the lock never sees a filter key without its rows. RefreshCache("ALL") is raised while the
    ''' lock is still held, so handlers run inside it.
    ''' </summary>
    Public Shared Sub ExpireAllCache()
        SyncLock CacheFilterHash
            CacheDataSet.Tables.Clear()
            CacheFilterHash.Clear()
            ProductPriceCache.Clear()
            PricingKeysToExpire.Clear()
            RaiseEvent RefreshCache("ALL")
        End SyncLock
    End Sub

    ''' <summary>
    ''' Removes one table together with every filter key naming it, then raises RefreshCache for
    ''' that table. It returns at once when the table is not cached, so no event is raised in that
    ''' case. Expiring the product view also drops the price dictionaries and the CACHED_PRICES
    ''' table, because prices are loaded together with product rows.
    ''' </summary>
    Public Shared Sub ExpireCacheItem(ByVal TableName As String)
        'If there is nothing found return immediately
        If Not CacheDataSet.Tables.Contains(TableName) Then Exit Sub
        Dim list As New ArrayList

        SyncLock CacheFilterHash
            ' Matching keys are copied to a separate list first, because a Dictionary cannot be
            ' changed while it is being enumerated.
            For Each key As String In CacheFilterHash.Keys
                ' Keys are stored upper-case, so the table name is upper-cased with its "|"
                ' separator before the substring test.
                If key.Contains(TableName.ToUpper() & "|") Then
                    list.Add(key)
                End If
            Next
        End SyncLock
        If Common.Utilities.StringsEqual(CALMEDOR_WPVIEW, TableName, True) Then
            ProductPriceCache.Clear()
            PricingKeysToExpire.Clear()
            SyncLock CacheFilterHash
                If CacheDataSet.Tables.Contains("CACHED_PRICES") Then
                    CacheDataSet.Tables.Remove("CACHED_PRICES")
                End If
            End SyncLock
        End If


        ' The table and its keys are removed under one lock, so LoadBOCFromCache cannot find a key
        ' whose table is gone.
        SyncLock CacheFilterHash
            CacheDataSet.Tables.Remove(TableName)
            For Each key As String In list
                CacheFilterHash.Remove(key)
            Next
            RaiseEvent RefreshCache(TableName)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Runs the database query outside the lock using the where clause that includes any additional
    ''' filter. The table's schema from SchemaCache is merged with AddWithKey so the fetched table
    ''' gets its full columns and primary key before it joins the cache. The stored where clause has
    ''' the additional filter text cut out.
    ''' </summary>
    Private Shared Sub PopulateDataCache(schema As CALNENIX_Core.ISchema, fltr As CALNENIX_Core.IFilter, filterHashKey As String, AdditionalFilter As String)
        Dim ds As DataSet = FetchFromDB(schema.TableName, fltr.WhereClause(False))
        ds.Merge([Global].App.SchemaCache.GetSchema(schema), False, MissingSchemaAction.AddWithKey)

        SyncLock CacheFilterHash
            'Note that if we already have an entry in the filter hash, we are not populating the data again because it seems like the 
            'data has already been fetched.

            If Not CacheFilterHash.ContainsKey(filterHashKey) Then
                CacheDataSet.Merge(ds, False, MissingSchemaAction.Add)

                Dim whereClauseNotIncludingAdditionalFilter As String
                If String.IsNullOrEmpty(AdditionalFilter) Then
                    whereClauseNotIncludingAdditionalFilter = fltr.WhereClause(False)
                Else
                    ' The additional filter text is removed by plain string replacement. Example:
                    ' "(A = '1') and (X > 2)" with additional filter "X > 2" becomes "(A = '1')
                    ' and ()", and the trailing "and ()" is then dropped.
                    whereClauseNotIncludingAdditionalFilter = fltr.WhereClause(False).Replace(AdditionalFilter, String.Empty)
                    If whereClauseNotIncludingAdditionalFilter.Trim.EndsWith("and ()") Then
                        whereClauseNotIncludingAdditionalFilter = whereClauseNotIncludingAdditionalFilter.Replace("and ()", String.Empty)
                    End If
                End If

                ' True marks the entry as root, meaning it records a real fetch; SmartFindHashKey
                ' adds non-root entries.
                CacheFilterHash.Add(filterHashKey, New CacheKeyItem(whereClauseNotIncludingAdditionalFilter, True))
            End If

        End SyncLock


    End Sub

    ''' <summary>
    ''' Creates an item of itemType through its constructor that takes the owning collection and the
    ''' DataRow, with the type name matched ignoring case. Returns Nothing when itemType is Nothing;
    ''' any failure from the constructor is rethrown unchanged.
    ''' </summary>
    Private Shared Function CreateNew(ByVal itemType As Type, ByVal container As CALNENIX_Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow) As CALNENIX_Core.IBusinessObject
        Dim args(1) As Object

        Try
            If itemType IsNot Nothing Then
                args(0) = container
                args(1) = Row
                Return itemType.Assembly.CreateInstance(itemType.FullName, _
                    True, Reflection.BindingFlags.CreateInstance, _
                    Nothing, args, Nothing, Nothing)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns True when the rows for searchHashkey are already cached, either under the exact key
    ''' or under a shorter key it extends. For a shorter key K, searchHashkey must contain K, be
    ''' longer than it, and have "|" at index K.Length. Example: cached "T|A|" and search "T|A||B|":
    ''' index 4 is "|", so it matches. The narrower where clause is then stored as a non-root entry,
    ''' so the caller's Select runs it against the superset rows already cached.
    ''' </summary>
    Private Shared Function SmartFindHashKey(ByVal searchHashkey As String, whereClause As String) As Boolean
        'We add two checks, First check whether we have the entire HashKey
        If CacheFilterHash.ContainsKey(searchHashkey) Then Return True

        'If not we go on to the secondary check
        Dim flag As Boolean
        SyncLock CacheFilterHash
            For Each KeysInDatatable As String In CacheFilterHash.Keys
                ' The loop keeps scanning after the first match; flag only records whether any key
                ' matched.
                If searchHashkey.Contains(KeysInDatatable) AndAlso (searchHashkey.Length > KeysInDatatable.Length) AndAlso searchHashkey.Substring(KeysInDatatable.Length, 1) = "|" Then
                    flag = True
                End If
            Next
        End SyncLock

        If flag AndAlso Not CacheFilterHash.ContainsKey(searchHashkey) Then
            SyncLock CacheFilterHash
                ' Re-checked inside the lock because another thread may have added the key after
                ' the outer check.
                If Not CacheFilterHash.ContainsKey(searchHashkey) Then
                    CacheFilterHash.Add(searchHashkey, New CacheKeyItem(whereClause))
                End If
            End SyncLock
        End If
        Return flag
    End Function

    ''' <summary>
    ''' Overload for a single sort property and direction, with no additional filter.
    ''' </summary>
    Public Shared Function LoadBOCFromCache(ByVal cacheType As Type, ByVal params() As CacheFilterItem, ByVal sortPropertyName As String, ByVal SortDirection As System.ComponentModel.ListSortDirection) As CALNENIX_Core.IBusinessObjectCollection
        Dim sortInfo(0) As ISortPropertyInfo
        sortInfo(0) = New SortPropertyInfo(sortPropertyName, SortDirection)
        Return LoadBOCFromCache(cacheType, params, sortInfo)
    End Function

    ''' <summary>
    ''' Overload with no sort and no additional filter.
    ''' </summary>
    Public Shared Function LoadBOCFromCache(ByVal cacheType As Type, ByVal params() As CacheFilterItem) As CALNENIX_Core.IBusinessObjectCollection
        Return LoadBOCFromCache(cacheType, params, Nothing)
    End Function

    Public Shared ReadOnly Property IsProductViewSchemaEnforced() As Boolean
        Get
            Return _IsProductViewSchemaEnforced
        End Get
    End Property

    ''' <summary>
    ''' Merges the product view type's schema into CacheDataSet once, with its columns and primary
    ''' key, so later merges of product view rows land in a table keyed for Rows.Find.
    ''' </summary>
    Public Shared Sub EnforceProductViewSchema(ByVal productViewType As Type)
        If Not _IsProductViewSchemaEnforced Then
            Dim productViewCollection As CALNENIX_Core.IBusinessObjectCollection = [Global].GetCollection("STARTUP", "STARTUP", productViewType, productViewType.FullName, Nothing)
            SyncLock CacheFilterHash
                CacheDataSet.Merge([Global].App.SchemaCache.GetSchema(productViewCollection.Schema), False, MissingSchemaAction.AddWithKey)
                _IsProductViewSchemaEnforced = True
            End SyncLock
        End If
    End Sub

    ''' <summary>
    ''' Rows.Find needs a primary key on the product view table, which EnforceProductViewSchema or
    ''' PopulateProductsAndPricesCache sets; returns Nothing when the table or the row is absent.
    ''' </summary>
    Private Shared Function LoadProductFromCacheOnly(ByVal productId As String) As DataRow
        Dim productRow As DataRow = Nothing
        If CacheDataSet.Tables.Contains(CALMEDOR_WPVIEW) Then
            productRow = CacheDataSet.Tables(CALMEDOR_WPVIEW).Rows.Find(productId)
        End If
        Return productRow
    End Function

    ''' <summary>
    ''' Returns the default web rate row for a product, rate structure and currency only when
    ''' exactly one row matches; no match or several matches give Nothing. productId goes into the
    ''' expression unquoted, so it is compared as a number.
    ''' </summary>
    Public Shared Function LoadProductPriceWithDefaultRateFromCache(ByVal productId As String, ByVal rs As String, ByVal cc As String) As DataRow
        Dim priceRows As DataRow() = Nothing
        If CacheDataSet.Tables.Contains("Cached_Prices") Then
            priceRows = CacheDataSet.Tables("Cached_Prices").Select(String.Format("PRODUCT_ID={0} AND RATE_STRUCTURE='{1}' and CURRENCY_CODE='{2}' AND DEFAULT_RATE_WEB_FLAG='Y'", productId, rs, cc))
            If priceRows.Length = 1 Then
                Return priceRows(0)
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns Nothing, not an empty array, when no prices are cached, so callers must check for
    ''' both.
    ''' </summary>
    Public Shared Function LoadProductPricesFromCacheOnly(ByVal productId As String) As DataRow()
        Dim priceRows As DataRow() = Nothing
        If CacheDataSet.Tables.Contains("Cached_Prices") Then
            priceRows = CacheDataSet.Tables("Cached_Prices").Select("PRODUCT_ID=" & productId)
        End If
        Return priceRows
    End Function

    ''' <summary>
    ''' filter is passed to DataTable.Select as is, so it must be a valid DataColumn expression over
    ''' the price columns.
    ''' </summary>
    Public Shared Function LoadProductPricesBasedOnFilterFromCacheOnly(ByVal filter As String) As DataRow()
        Dim priceRows As DataRow() = Nothing
        If CacheDataSet.Tables.Contains("Cached_Prices") Then
            priceRows = CacheDataSet.Tables("Cached_Prices").Select(filter)
        End If
        Return priceRows
    End Function

    Public Shared Function LoadProductPricesBasedOnCurrencyCodeFromCacheOnly(ByVal productId As String, ByVal cc As String) As DataRow()
        Dim priceRows As DataRow() = Nothing
        If CacheDataSet.Tables.Contains("Cached_Prices") Then
            priceRows = CacheDataSet.Tables("Cached_Prices").Select(String.Format("PRODUCT_ID={0} and CURRENCY_CODE='{1}'", productId, cc))
        End If
        Return priceRows
    End Function

    Public Shared Function LoadProductPricesFromCacheOnly(ByVal productId As String, ByVal rateStructure As String, ByVal rateCode As String) As DataRow()
        Dim priceRows As DataRow() = Nothing
        If CacheDataSet.Tables.Contains("Cached_Prices") Then
            priceRows = CacheDataSet.Tables("Cached_Prices").Select(String.Format("PRODUCT_ID={0} AND RATE_STRUCTURE='{1}' AND RATE_CODE='{2}'", productId, rateStructure, rateCode))
        End If
        Return priceRows
    End Function

    ''' <summary>
    ''' Rows are sorted by RATE_CODE_SORT_ORDER; Nothing is returned when no prices are cached.
    ''' </summary>
    Public Shared Function LoadProductPricesFromCacheOnly(ByVal productId As String, ByVal rateStructure As String) As DataRow()
        Dim priceRows As DataRow() = Nothing
        If CacheDataSet.Tables.Contains("Cached_Prices") Then
            priceRows = CacheDataSet.Tables("Cached_Prices").Select(String.Format("PRODUCT_ID={0} AND RATE_STRUCTURE='{1}'", productId, rateStructure), "RATE_CODE_SORT_ORDER ASC")
        End If
        Return priceRows
    End Function

    ''' <summary>
    ''' Tries the product view table first and otherwise falls back to the array overload, which
    ''' fetches the product. For one id that overload returns exactly one entry, which is Nothing
    ''' when the product still cannot be found.
    ''' </summary>
    Public Shared Function LoadProductsFromCache(ByVal productId As String) As DataRow
        Dim hasProductView As Boolean = CacheDataSet.Tables.Contains(CALMEDOR_WPVIEW)
        Dim productRow As DataRow = Nothing
        If hasProductView Then
            productRow = CacheDataSet.Tables(CALMEDOR_WPVIEW).Rows.Find(productId)
        End If
        If productRow Is Nothing Then
            Dim productRows As List(Of DataRow)
            productRows = LoadProductsFromCache(New String() {productId})
            If productRows IsNot Nothing AndAlso productRows.Count = 1 Then
                productRow = productRows(0)
            End If
        End If
        Return productRow
    End Function

    ''' <summary>
    ''' Returns one entry per requested id. Rows found in the cache come first and fetched ones
    ''' after, so order can differ from the input: for ids {1,2,3} with only 2 cached, the result is
    ''' row 2, row 1, row 3. Ids still not found, including non-numeric ids that are never fetched,
    ''' give Nothing entries.
    ''' </summary>
    Public Shared Function LoadProductsFromCache(ByVal productIds() As String) As List(Of DataRow)
        Dim missingIds As List(Of String)
        Dim productRows As New List(Of DataRow)
        missingIds = New List(Of String)
        Dim productRow As DataRow

        If CacheDataSet.Tables.Contains(CALMEDOR_WPVIEW) Then
            For i As Integer = 0 To productIds.Length - 1
                productRow = CacheDataSet.Tables(CALMEDOR_WPVIEW).Rows.Find(productIds(i))
                If productRow Is Nothing Then
                    missingIds.Add(productIds(i))
                Else
                    productRows.Add(productRow)
                End If
            Next
        Else
            missingIds.AddRange(productIds)
        End If

        If missingIds.Count > 0 Then
            ' ForceFill False means ids cached meanwhile by another thread are skipped.
            PopulateProductsAndPricesCache(missingIds.ToArray(), False)
            For Each missingId As String In missingIds
                If CacheDataSet.Tables.Contains(CALMEDOR_WPVIEW) Then
                    productRows.Add(CacheDataSet.Tables(CALMEDOR_WPVIEW).Rows.Find(missingId))
                Else
                    productRows.Add(Nothing)
                End If
            Next
        End If
        Return productRows
    End Function

    ''' <summary>
    ''' Fetches product view rows and price rows for the given ids in one request set and merges
    ''' both into the cache. Ids already cached are skipped unless ForceFill is set, and non-numeric
    ''' ids are always skipped, because ids are placed unquoted in an IN list. The product query
    ''' keeps rows whose language fields match the current context language or are null.
    ''' </summary>
    Protected Shared Sub PopulateProductsAndPricesCache(ByVal productIds() As String, Optional ByVal ForceFill As Boolean = False)
        Dim productsToFetch As New List(Of String)
        Dim ds As DataSet
        Dim requests As SharedInterfaces.IRequestSet
        Dim results As SharedInterfaces.IResultSet
        Dim pricesSql As String
        Dim productSql As String

        For Each productId As String In productIds
            If (LoadProductFromCacheOnly(productId) Is Nothing OrElse ForceFill) AndAlso IsNumericProductId(productId) Then
                productsToFetch.Add(productId)
            End If
        Next

        requests = New DataAccess.RequestSet
        If productsToFetch.Count > 0 Then
            ' The language value is escaped because it is placed inside quotes; the ids need no
            ' escaping since they passed the numeric check.
            productSql = String.Format("select * from dbo.CALMEDOR_WEB_PRODUCT_VW where product_id in ({0}) and (LANGUAGE_LONG='{1}' or LANGUAGE_LONG is null) and (LANGUAGE_SHORT ='{1}' or LANGUAGE_SHORT is null)", String.Join(",", productsToFetch.ToArray()), EscapeSqlLiteral(Convert.ToString([Global].App.Context.Language)))
            requests.Add(New DataAccess.SimpleRequest(CALMEDOR_WPVIEW, productSql.ToString(), "__OldReq_CALMEDOR_WEB_PRODUCT_VW"))
            ' Missing prices become 0 and missing or empty currencies 'USD'. The comparison price
            ' is kept only when the sale flag is Y, and the end date only when its display flag is
            ' Y; otherwise a date ten days back is used. Only e-commerce rate codes are returned,
            ' and only those with a current price window or the zero-price flag.
            pricesSql = String.Format("select RCV.PRODUCT_ID, RCV.RATE_STRUCTURE, RCV.RATE_CODE, RCV.RATE_CODE_DESCR, RCV.RATE_STRUCTURE_SORT_ORDER, RCV.RATE_STRUCTURE_DESCR, RCV.RATE_CODE_SORT_ORDER, CASE WHEN PP.PRICE IS NULL THEN 0 ELSE PP.PRICE END AS PRICE,CASE WHEN PP.CURRENCY_CODE IS NULL OR PP.CURRENCY_CODE = '' THEN 'USD' ELSE PP.CURRENCY_CODE END AS CURRENCY_CODE,SCHEDULE_ID,MAX_BADGES,RCV.DEFAULT_RATE_WEB_FLAG, CASE WHEN PP.DISPLAY_SALE_PRICE_FLAG = 'Y' THEN PP.COMPARISON_PRICE ELSE 0.00 END AS COMPARISON_PRICE, CASE WHEN PP.DISPLAY_END_DATE_FLAG = 'Y' THEN PP.PRICE_END_DATE ELSE dateadd(day, -10, getdate()) END AS PRICE_END_DATE, RATE_CODE_SORT_ORDER, RCV.NO_OF_UNITS, RCV.PRORATE_AMOUNT_FLAG, RCV.PAY_FREQUENCY_CODE from dbo.PROD_RATE_CODE_STRUCTURE_VW RCV left join dbo.PRODUCT_PRICING PP on PP.PRODUCT_ID = RCV.PRODUCT_ID And PP.RATE_CODE = RCV.RATE_CODE And PP.RATE_STRUCTURE = RCV.RATE_STRUCTURE where RCV.ECOMMERCE_FLAG='Y'  and (((PP.PRICE_END_DATE is null or PP.PRICE_END_DATE >= CAST(getdate() AS DATE)) and PP.PRICE_BEGIN_DATE <=cast(getdate() AS DATE)) OR RCV.ZEROPRICE_FLAG = 'Y') and RCV.PRODUCT_ID IN ({0}) Order By RCV.Product_Id", String.Join(",", productsToFetch.ToArray()))
            requests.Add(New DataAccess.SimpleRequest("Cached_Prices", pricesSql, "__OldReq_Cached_Prices"))
        End If

        ' Nothing is queried when every id was cached or non-numeric.
        If DirectCast(requests, ICollection).Count = 0 Then
            Exit Sub
        End If

        results = [Global].App.GetData(requests)
        ds = results.Unpack

        SyncLock CacheFilterHash
            CacheDataSet.Merge(ds, False, MissingSchemaAction.Add)
            ' Keys are set only the first time, after the first merge creates the tables. Once
            ' keys exist, later merges match incoming rows on them, and Rows.Find works on the
            ' product view table.
            If CacheDataSet.Tables("Cached_Prices").PrimaryKey Is Nothing OrElse CacheDataSet.Tables("Cached_Prices").PrimaryKey.Length = 0 Then
                CacheDataSet.Tables("Cached_Prices").PrimaryKey = New DataColumn() { _
                    CacheDataSet.Tables("Cached_Prices").Columns("PRODUCT_ID"), _
                    CacheDataSet.Tables("Cached_Prices").Columns("RATE_STRUCTURE"), _
                    CacheDataSet.Tables("Cached_Prices").Columns("CURRENCY_CODE"), _
                    CacheDataSet.Tables("Cached_Prices").Columns("DEFAULT_RATE_WEB_FLAG"), _
                    CacheDataSet.Tables("Cached_Prices").Columns("RATE_CODE")}
            End If
            If CacheDataSet.Tables(CALMEDOR_WPVIEW).PrimaryKey Is Nothing OrElse CacheDataSet.Tables(CALMEDOR_WPVIEW).PrimaryKey.Length = 0 Then
                CacheDataSet.Tables(CALMEDOR_WPVIEW).PrimaryKey = New DataColumn() {CacheDataSet.Tables(CALMEDOR_WPVIEW).Columns("PRODUCT_ID")}
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' Skips the query only when the cached product row says HAS_COMPONENTS_FLAG is N; an uncached
    ''' product still goes to PopulateComponentsFromCache.
    ''' </summary>
    Public Shared Function LoadComponentProductsFromCache(ByVal productId As String, Optional ByVal ForceFill As Boolean = False) As APIReturnCollection
        Dim hasNoComponents As Boolean
        Dim components As New APIReturnCollection
        Dim productRow As DataRow = Nothing

        If CacheDataSet.Tables.Contains(CALMEDOR_WPVIEW) Then
            productRow = CacheDataSet.Tables(CALMEDOR_WPVIEW).Rows.Find(productId)
            If productRow IsNot Nothing AndAlso productRow("HAS_COMPONENTS_FLAG") = "N" Then
                hasNoComponents = True
            End If
        End If

        If Not hasNoComponents Then
            components = PopulateComponentsFromCache(productId, ForceFill)
        End If
        Return components
    End Function

    ''' <summary>
    ''' Uses cached component rows for the product unless none exist or ForceFill is set; otherwise
    ''' queries active components that have web product info, ordered by priority_seq. An empty
    ''' result is not cached, so a product without components is queried again on every call unless
    ''' its flag says N. Each row becomes a value list with ActiveFlag turned into a Boolean.
    ''' </summary>
    Protected Shared Function PopulateComponentsFromCache(ByVal productId As String, Optional ByVal ForceFill As Boolean = False) As APIReturnCollection
        Dim componentValues As APIReturnValues
        Dim ds As DataSet
        Dim requests As SharedInterfaces.IRequestSet
        Dim results As SharedInterfaces.IResultSet
        Dim componentRows As DataRow() = Nothing
        Dim components As New APIReturnCollection

        If CacheDataSet.Tables.Contains("Cached_Components") AndAlso Not ForceFill Then
            componentRows = CacheDataSet.Tables("Cached_Components").Select(String.Format("product_id = {0}", productId))
        End If

        If ((componentRows IsNot Nothing AndAlso componentRows.Count = 0) Or ForceFill Or componentRows Is Nothing) AndAlso IsNumericProductId(productId) Then
            requests = New DataAccess.RequestSet
            Dim componentSql As String = String.Format("select pc.product_id,pc.component_product_id,p.short_name,pc.active_flag,pc.priority_seq,p.Subsystem,pc.component_qty from product_component pc inner join product p on p.product_id = pc.component_product_id inner join web_product_info wpi on wpi.product_id = pc.component_product_id and pc.product_id = {0} and pc.active_flag = 'Y' order by priority_seq asc", productId)
            requests.Add(New DataAccess.SimpleRequest("Cached_Components", componentSql, "__OldReq_Cached_Components"))
            results = [Global].App.GetData(requests)
            ds = results.Unpack
            If ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                SyncLock CacheFilterHash
                    CacheDataSet.Merge(ds, False, MissingSchemaAction.Add)
                    If CacheDataSet.Tables("Cached_Components").PrimaryKey Is Nothing OrElse CacheDataSet.Tables("Cached_Components").PrimaryKey.Length = 0 Then
                        CacheDataSet.Tables("Cached_Components").PrimaryKey = New DataColumn() { _
                            CacheDataSet.Tables("Cached_Components").Columns("PRODUCT_ID"), _
                            CacheDataSet.Tables("Cached_Components").Columns("COMPONENT_PRODUCT_ID")}
                    End If
                End SyncLock
                ' Rows are read from the freshly fetched set rather than CacheDataSet, so the
                ' result holds exactly this query's rows.
                componentRows = ds.Tables("Cached_Components").Select(String.Format("product_id = {0}", productId))
            End If
        End If

        If componentRows IsNot Nothing AndAlso componentRows.Count > 0 Then
            For Each componentRow As DataRow In componentRows
                componentValues = New APIReturnValues
                componentValues.Add(New APIReturnValue("ComponentProductID", componentRow("component_product_id")))
                componentValues.Add(New APIReturnValue("ShortName", componentRow("short_name")))
                If componentRow("active_flag") = "Y" Then
                    componentValues.Add(New APIReturnValue("ActiveFlag", True))
                Else
                    componentValues.Add(New APIReturnValue("ActiveFlag", False))
                End If
                componentValues.Add(New APIReturnValue("PrioritySeq", componentRow("priority_seq")))
                componentValues.Add(New APIReturnValue("Subsystem", componentRow("Subsystem")))
                componentValues.Add(New APIReturnValue("ComponentQty", componentRow("component_qty")))
                components.Add(componentValues)
            Next
        End If
        Return components
    End Function

    ''' <summary>
    ''' Skips the query only when the cached product row says ARE_ICONS_AVAILABLE is N; otherwise
    ''' defers to PopulateProductIconsFromCache.
    ''' </summary>
    Public Shared Function LoadProductIconsFromCache(ByVal productId As String, Optional ByVal ForceFill As Boolean = False) As APIReturnCollection
        Dim hasNoIcons As Boolean
        Dim icons As New APIReturnCollection
        Dim productRow As DataRow = Nothing

        If CacheDataSet.Tables.Contains(CALMEDOR_WPVIEW) Then
            productRow = CacheDataSet.Tables(CALMEDOR_WPVIEW).Rows.Find(productId)
            If productRow IsNot Nothing AndAlso productRow("ARE_ICONS_AVAILABLE") = "N" Then
                hasNoIcons = True
            End If
        End If

        If Not hasNoIcons Then
            icons = PopulateProductIconsFromCache(productId, ForceFill)
        End If
        Return icons
    End Function

    ''' <summary>
    ''' Collects a product's icons from two queries, one for its product class and one for its
    ''' categories, both returned as a table named Cached_Icons. Category SORT_ORDER is
    ''' ROW_NUMBER()+1, so with one class icon at 1 the category icons start at 2. Whichever result
    ''' has rows is kept, and both are merged when both do. The cached table is keyed on PRODUCT_ID
    ''' and RESOURCE_ID.
    ''' </summary>
    Protected Shared Function PopulateProductIconsFromCache(ByVal productId As String, Optional ByVal ForceFill As Boolean = False) As APIReturnCollection
        Dim iconValues As APIReturnValues
        Dim ds As DataSet
        Dim requests As SharedInterfaces.IRequestSet
        Dim results As SharedInterfaces.IResultSet
        Dim categoryDs As DataSet
        Dim iconRows As DataRow() = Nothing
        Dim icons As New APIReturnCollection

        If CacheDataSet.Tables.Contains("Cached_Icons") AndAlso Not ForceFill Then
            iconRows = CacheDataSet.Tables("Cached_Icons").Select(String.Format("product_id = {0}", productId))
        End If

        Dim categoryIconSql As String
        Dim classIconSql As String
        If ((iconRows IsNot Nothing AndAlso iconRows.Count = 0) Or ForceFill Or iconRows Is Nothing) AndAlso IsNumericProductId(productId) Then
            requests = New DataAccess.RequestSet
            classIconSql = String.Format("SELECT PRD.PRODUCT_ID,APR.RESOURCE_ID,APR.[FILE_NAME],APR.RESOURCE_TYPE_CODE,APR.IMAGE_RESIZE_CODE,APR.TOOLTIP_TEXT,APR.SUBFOLDER,APC.DESCR,ROW_NUMBER() OVER (ORDER BY APC.DESCR) AS SORT_ORDER FROM PRODUCT PRD JOIN APP_CODE APC ON PRD.SUBSYSTEM = APC.SUBSYSTEM AND PRD.PRODUCT_CLASS_CODE = APC.CODE JOIN APP_RESOURCE APR ON APC.RESOURCE_ID = APR.RESOURCE_ID WHERE PRD.PRODUCT_ID = {0} AND APC.[TYPE] = 'PRODUCT_CLASS' AND APC.ACTIVE_FLAG = 'Y' AND APC.AVAILABLE_TO_WEB_FLAG = 'Y'", productId)
            requests.Add(New DataAccess.SimpleRequest("Cached_Icons", classIconSql, "__OldReq_Cached_ProductIcons"))
            results = [Global].App.GetData(requests)
            ds = results.Unpack

            requests = New DataAccess.RequestSet
            categoryIconSql = String.Format("SELECT PRD.PRODUCT_ID,APR.RESOURCE_ID,APR.[FILE_NAME],APR.RESOURCE_TYPE_CODE,APR.IMAGE_RESIZE_CODE,APR.TOOLTIP_TEXT,APR.SUBFOLDER,APC.DESCR, ROW_NUMBER() OVER (ORDER BY APC.DESCR) + 1 AS SORT_ORDER FROM PRODUCT PRD JOIN PRODUCT_CATEGORY PRC ON PRD.PRODUCT_ID = PRC.PRODUCT_ID JOIN APP_RESOURCE APR ON APR.RESOURCE_ID = PRC.RESOURCE_ID JOIN APP_CODE APC" & vbTab & "ON APC.SUBSYSTEM = 'ORD' AND APC.[TYPE] = 'PRODUCT_CATEGORY' AND APC.[CODE] = PRC.CATEGORY WHERE PRD.PRODUCT_ID = {0} ORDER BY APC.DESCR", productId)
            requests.Add(New DataAccess.SimpleRequest("Cached_Icons", categoryIconSql, "__OldReq_Cached_ProductIcons"))
            results = [Global].App.GetData(requests)
            categoryDs = results.Unpack

            ' When only the category query returned rows, it replaces the class result rather than
            ' being merged into an empty set.
            If ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                If categoryDs.Tables.Count > 0 AndAlso categoryDs.Tables(0).Rows.Count > 0 Then
                    ds.Merge(categoryDs, False, MissingSchemaAction.Add)
                End If
            ElseIf categoryDs.Tables.Count > 0 AndAlso categoryDs.Tables(0).Rows.Count > 0 Then
                ds = categoryDs
            End If

            If ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                SyncLock CacheFilterHash
                    CacheDataSet.Merge(ds, False, MissingSchemaAction.Add)
                    If CacheDataSet.Tables("Cached_Icons").PrimaryKey Is Nothing OrElse CacheDataSet.Tables("Cached_Icons").PrimaryKey.Length = 0 Then
                        CacheDataSet.Tables("Cached_Icons").PrimaryKey = New DataColumn() { _
                            CacheDataSet.Tables("Cached_Icons").Columns("PRODUCT_ID"), _
                            CacheDataSet.Tables("Cached_Icons").Columns("RESOURCE_ID")}
                    End If
                End SyncLock
                ' As with components, an empty result is not cached, so a product with no icons is
                ' queried again on each call unless its flag says N.
                iconRows = ds.Tables("Cached_Icons").Select(String.Format("product_id = {0}", productId))
            End If
        End If

        If iconRows IsNot Nothing AndAlso iconRows.Count > 0 Then
            For Each iconRow As DataRow In iconRows
                iconValues = New APIReturnValues
                iconValues.Add(New APIReturnValue("ResourceId", iconRow("RESOURCE_ID")))
                iconValues.Add(New APIReturnValue("ResourceFileName", iconRow("FILE_NAME")))
                iconValues.Add(New APIReturnValue("ResourceTypeCode", iconRow("RESOURCE_TYPE_CODE")))
                iconValues.Add(New APIReturnValue("ImageResizeCode", iconRow("IMAGE_RESIZE_CODE")))
                iconValues.Add(New APIReturnValue("TooltipText", iconRow("TOOLTIP_TEXT")))
                iconValues.Add(New APIReturnValue("Subfolder", iconRow("SUBFOLDER")))
                iconValues.Add(New APIReturnValue("Description", iconRow("DESCR")))
                iconValues.Add(New APIReturnValue("SortOrder", iconRow("SORT_ORDER")))
                icons.Add(iconValues)
            Next
        End If
        Return icons
    End Function

    ''' <summary>
    ''' Builds a business-object collection from rows already in hand, such as those from
    ''' LoadProductsFromCache. A collection that already has items is returned unchanged, and
    ''' Nothing rows for missing products are skipped.
    ''' </summary>
    Public Shared Function GetCollectionFromDataRows(ByVal collectionType As Type, ByVal rows As List(Of DataRow)) As CALNENIX_Core.IBusinessObjectCollection
        Dim boCollection As CALNENIX_Core.IBusinessObjectCollection
        Dim organizationId As String = "STARTUP"
        Dim organizationUnitId As String = "STARTUP"
        boCollection = [Global].GetCollection(organizationId, organizationUnitId, collectionType, collectionType.FullName, Nothing)
        If boCollection.Count > 0 Then
            Return boCollection
        End If

        For Each row As DataRow In rows
            If row IsNot Nothing Then
                boCollection.Add(CreateNew(boCollection.ItemType, boCollection, row))
            End If
        Next
        Return boCollection
    End Function

    ''' <summary>
    ''' Builds a where clause from an APP_DATA_CACHE_INFO row whose NUM_PK_COLUMN gives n pairs of
    ''' KEY_i column names and VALUE_i values. Example: n=2 with PRODUCT_ID/42 and RATE_CODE/STD
    ''' gives "PRODUCT_ID = '42' AND RATE_CODE = 'STD'". Values are escaped but column names are
    ''' used as stored; n=0 gives an empty string.
    ''' </summary>
    Private Shared Function ConstructWhereClause(ByVal pCacheRow As DataRow) As String
        Dim keyColumn As String
        Dim valueColumn As String
        Dim whereClause As New StringBuilder

        For i As Integer = 1 To CInt(pCacheRow("NUM_PK_COLUMN"))
            keyColumn = String.Format("KEY_{0}", i)
            valueColumn = String.Format("VALUE_{0}", i)
            whereClause = whereClause.AppendFormat("{0} = '{1}'", pCacheRow(keyColumn), EscapeSqlLiteral(Convert.ToString(pCacheRow(valueColumn))))
            If i < pCacheRow("NUM_PK_COLUMN") Then
                whereClause = whereClause.Append(" AND ")
            End If
        Next
        Return whereClause.ToString()
    End Function

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a quoted SQL literal, for example O'Brien
    ''' becomes O''Brien; Nothing passes through as Nothing.
    ''' </summary>
    Private Shared Function EscapeSqlLiteral(ByVal value As String) As String
        If value Is Nothing Then
            Return Nothing
        End If
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Accepts anything Long.TryParse accepts, which includes a leading sign and surrounding white
    ''' space; "12a" is rejected.
    ''' </summary>
    Private Shared Function IsNumericProductId(ByVal productId As String) As Boolean
        Dim parsedId As Long
        Return Long.TryParse(productId, parsedId)
    End Function

    Private Shared Sub SetCacheLastAccessedTime()
        LastAccessed = DateTime.UtcNow
    End Sub

    ''' <summary>
    ''' For each changed product, drops its related ProductPriceCache entries and its expiry record,
    ''' then force-refetches product and price rows for all listed products. Nothing happens when
    ''' neither prices nor product views are cached, or when the list is empty.
    ''' </summary>
    Private Shared Sub RefreshProductPricingCache(ByVal Products As List(Of String))
        If Products.Count > 0 Then
            If CacheDataSet.Tables.Contains("CACHED_PRICES") OrElse CacheDataSet.Tables.Contains(CALMEDOR_WPVIEW) Then
                For Each product As String In Products
                    If PricingKeysToExpire.ContainsKey(product) Then
                        SyncLock ProductPriceCache
                            For Each relatedKey As String In PricingKeysToExpire(product).RelatedProductKeys
                                ProductPriceCache.Remove(relatedKey)
                            Next
                            PricingKeysToExpire.Remove(product)
                        End SyncLock
                    End If
                Next
                PopulateProductsAndPricesCache(Products.ToArray(), True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes the product's cached view row only when exactly one row matches; AcceptChanges after
    ''' Delete removes the row from the table rather than leaving it marked deleted.
    ''' </summary>
    Public Shared Sub DeleteFromWebProductCache(ByVal productId As Long)
        If CacheDataSet.Tables.Contains(CALMEDOR_WPVIEW) Then
            Dim productRows As DataRow() = CacheDataSet.Tables(CALMEDOR_WPVIEW).Select("product_id = " & productId.ToString())
            If productRows IsNot Nothing AndAlso productRows.Count = 1 Then
                SyncLock CacheFilterHash
                    productRows(0).Delete()
                    CacheDataSet.Tables(CALMEDOR_WPVIEW).AcceptChanges()
                End SyncLock
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes cached price rows and product view rows only for products that have a
    ''' PricingKeysToExpire entry; other deleted products are left in the cache. The
    ''' ProductPriceCache lock is taken before the CacheFilterHash lock.
    ''' </summary>
    Private Shared Sub DeleteFromProductPricingCache(ByVal Products As List(Of String))
        If CacheDataSet.Tables.Contains("CACHED_PRICES") OrElse CacheDataSet.Tables.Contains(CALMEDOR_WPVIEW) Then
            If Products.Count > 0 Then
                For Each product As String In Products
                    If PricingKeysToExpire.ContainsKey(product) Then
                        SyncLock ProductPriceCache
                            For Each relatedKey As String In PricingKeysToExpire(product).RelatedProductKeys
                                ProductPriceCache.Remove(relatedKey)
                            Next
                            PricingKeysToExpire.Remove(product)
                            SyncLock CacheFilterHash
                                For Each priceRow As DataRow In CacheDataSet.Tables("CACHED_PRICES").Select("product_id = " & product)
                                    priceRow.Delete()
                                    CacheDataSet.AcceptChanges()
                                Next
                                For Each productRow As DataRow In CacheDataSet.Tables(CALMEDOR_WPVIEW).Select("product_id = " & product)
                                    productRow.Delete()
                                    CacheDataSet.AcceptChanges()
                                Next
                            End SyncLock
                        End SyncLock
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles the short polling timer used when CDC is on. It reads APP_DATA_CACHE_INFO rows added
    ''' since the last poll and applies each in parallel: cached tables get matching rows deleted or
    ''' refetched and merged. Product ids from pricing and web product changes are gathered into two
    ''' lists. After every row has been handled, pricing is refreshed and then deletions are
    ''' applied.
    ''' </summary>
    Public Shared Sub CleanUpOrRefreshCache(ByVal sender As Object, ByVal e As ElapsedEventArgs) Handles Timer_WithShortSpan.Elapsed
        Dim refreshProducts As New List(Of String)
        Dim deleteProducts As New List(Of String)
        Dim changedData As DataSet

        If CacheDataSet Is Nothing Then
            If ProductPriceCache Is Nothing OrElse ProductPriceCache.Count = 0 Then
                SetCacheLastAccessedTime()
                Exit Sub
            End If
        End If

        Dim pollStartTime As DateTime = DateTime.UtcNow
        ' The start time is captured before the query, so records added while it runs are read
        ' again on the next poll rather than missed.
        changedData = FetchFromDB("APP_DATA_CACHE_INFO", String.Format("ADD_DATE_UTC > '{0}'", LastAccessed))
        ' The poll time is set to when this query started, so the next poll also reads records
        ' added while the query ran.
        LastAccessed = pollStartTime
        If changedData IsNot Nothing Then
            If changedData.Tables.Count = 0 Then
                Exit Sub
            End If
            If changedData.Tables(0).Rows.Count = 0 Then
                Exit Sub
            End If

            ' Parallel.For returns only after every row has been handled, so the two product lists
            ' are complete when the price steps below run.
            Parallel.For(0, changedData.Tables(0).Rows.Count,
                Sub(i As Integer)
                    Dim tableName As String = CStr(changedData.Tables(0).Rows(i)("TABLE_NAME"))
                    Dim whereClause As String = ConstructWhereClause(changedData.Tables(0).Rows(i))
                    Dim productId As Long
                    Dim refreshedData As DataSet

                    Select Case tableName
                        ' Pricing and rate-code changes carry the product id in VALUE_1 and always
                        ' lead to a refresh; web product changes carry it in VALUE_2 and are
                        ' sorted into delete or refresh by SQL_ACTION. The lists are plain Lists,
                        ' hence the lock.
                        Case "PRODUCT_PRICING", "PRODUCT_RATE_CODE"
                            SyncLock _SyncRoot
                                productId = CLng(changedData.Tables(0).Rows(i)("VALUE_1"))
                                refreshProducts.Add(CStr(productId))
                            End SyncLock
                        Case "WEB_PRODUCT_INFO"
                            SyncLock _SyncRoot
                                productId = CLng(changedData.Tables(0).Rows(i)("VALUE_2"))
                                If String.Compare(CStr(changedData.Tables(0).Rows(i)("SQL_ACTION")), "DELETE", True) = 0 Then
                                    deleteProducts.Add(CStr(productId))
                                Else
                                    refreshProducts.Add(CStr(productId))
                                End If
                            End SyncLock
                    End Select

                    ' Row-level work needs both the table in the cache and a non-empty where
                    ' clause; an empty clause leaves the cached table untouched.
                    If CacheDataSet.Tables.Contains(tableName) Then
                        If Not String.IsNullOrEmpty(whereClause) Then
                            If String.Compare(CStr(changedData.Tables(0).Rows(i)("SQL_ACTION")), "DELETE", True) = 0 Then
                                SyncLock CacheFilterHash
                                    ' Select finds the cached rows matching the change's key
                                    ' values, and Delete plus AcceptChanges removes them from the
                                    ' table.
                                    For Each deletedRow As DataRow In CacheDataSet.Tables(tableName).Select(whereClause)
                                        deletedRow.Delete()
                                        CacheDataSet.AcceptChanges()
                                    Next
                                End SyncLock
                            Else
                                ' The refetch runs outside the lock; only the merge into the
                                ' shared DataSet is locked. RefreshCache is raised once per
                                ' changed row.
                                refreshedData = FetchFromDB(tableName, whereClause)
                                If refreshedData IsNot Nothing Then
                                    SyncLock CacheFilterHash
                                        CacheDataSet.Merge(refreshedData, False, MissingSchemaAction.Add)
                                    End SyncLock
                                    RaiseEvent RefreshCache(CStr(changedData.Tables(0).Rows(i)("TABLE_NAME")))
                                End If
                            End If
                        End If
                    Else
                        ' ExpireCacheItem returns at once when the table is not in the cache, so
                        ' no event is raised here.
                        ExpireCacheItem(tableName)
                    End If
                End Sub)

            ' Pricing refresh runs before deletions, so a product present in both lists is first
            ' refetched and then removed.
            RefreshProductPricingCache(refreshProducts)
            DeleteFromProductPricingCache(deleteProducts)
        End If
    End Sub

    ''' <summary>
    ''' Builds "Select * From &lt;table&gt;", adding " Where &lt;clause&gt;" only when a clause is
    ''' given, and returns the unpacked result. Neither the table name nor the clause is escaped, so
    ''' callers supply clauses whose values are already escaped. The request is named after the
    ''' table, and Merge matches fetched tables to cached ones by that name.
    ''' </summary>
    Private Shared Function FetchFromDB(ByVal TableName As String, ByVal WhereClause As String) As DataSet
        Dim strSql As New Text.StringBuilder
        strSql.AppendLine("Select * ")
        strSql.AppendLine(" From ")
        strSql.Append(TableName)

        If Not String.IsNullOrEmpty(WhereClause) Then
            strSql.AppendLine(" Where ")
            strSql.Append(WhereClause)

        End If

        Dim RequestSet As SharedInterfaces.IRequestSet = New DataAccess.RequestSet
        RequestSet.Add(New DataAccess.SimpleRequest(TableName, strSql.ToString, "__OldReq_" & TableName))

        Dim queryResults As SharedInterfaces.IResultSet = [Global].App.GetData(RequestSet)
        Dim ds As System.Data.DataSet = queryResults.Unpack

        Return ds
    End Function

End Class
