' This class is a first pass implementation of the cache backed by a simple in-memory storage mechanism
'=======================================================================================================

Public Class FENSALIXDataCacheInMemoryStorage
    ''' <summary>
    ''' The key is DatabaseKey and CommandText joined by ";". Pairs that join to the same string
    ''' share one slot, for example "a;b" with "c" and "a" with "b;c".
    ''' </summary>
    Private m_CachedItems As New Dictionary(Of String, FENSALIXCacheItem)
    Private m_CachedItemsLock As New Object

    ''' <summary>
    ''' Every member takes the same lock, so the dictionary is never read while another thread
    ''' is changing it.
    ''' </summary>
    Public Overridable ReadOnly Property Count As Integer
        Get
            SyncLock m_CachedItemsLock
                Return m_CachedItems.Count
            End SyncLock
        End Get
    End Property

    Public Overridable Function GetAllItems() As FENSALIXCacheItem()
        SyncLock m_CachedItemsLock
            ' The array is sized under the lock, so the count cannot change between sizing and
            ' copying. An empty cache gives a zero-length array, with an upper bound of -1.
            Dim ItemsCopied(m_CachedItems.Count - 1) As FENSALIXCacheItem
            m_CachedItems.Values.CopyTo(ItemsCopied, 0)
            Return ItemsCopied
        End SyncLock
    End Function

    ''' <summary>
    ''' Only DatabaseKey and CommandText are used, the same parts that form the storage key.
    ''' </summary>
    Public Function Remove(ByVal Item As FENSALIXCacheItem) As Boolean
        Return Remove(Item.DatabaseKey, Item.CommandText)
    End Function

    Public Overridable Function Remove(ByVal DatabaseKey As String, ByVal CommandText As String) As Boolean
        SyncLock m_CachedItemsLock
            Return m_CachedItems.Remove(DatabaseKey & ";" & CommandText)
        End SyncLock
    End Function

    Public Overridable Sub StoreItem(ByVal DatabaseKey As String, ByVal CommandText As String, ByVal Item As FENSALIXCacheItem)
        SyncLock m_CachedItemsLock
            ' Assigning through the indexer replaces an existing entry, where Add would throw.
            m_CachedItems(DatabaseKey & ";" & CommandText) = Item
        End SyncLock
    End Sub

    Public Overridable Function FindItem(ByVal DatabaseKey As String, ByVal CommandText As String) As FENSALIXCacheItem
        SyncLock m_CachedItemsLock
            Dim ItemFound As FENSALIXCacheItem = Nothing
            ' Leaves ItemFound as Nothing when there is no entry.
            m_CachedItems.TryGetValue(DatabaseKey & ";" & CommandText, ItemFound)
            Return ItemFound
        End SyncLock
    End Function

    Public Overridable Sub Clear()
        SyncLock m_CachedItemsLock
            m_CachedItems.Clear()
        End SyncLock
    End Sub
End Class

''' <summary>
''' Allows transient cache data to be stored on disk
''' </summary>
''' <remarks></remarks>
Public Class FENSALIXDataCachePermanentStorage
    ''' <summary>
    ''' One lock serializes all disk work of an instance. The Shared settings below are not
    ''' guarded by it.
    ''' </summary>
    Protected m_CacheLock As New Object

    Private Shared m_strCacheAreaName As String = "Data"
    ''' <summary>
    ''' Every cache file lives under this folder in the "Data" area, so RemoveAllCacheData
    ''' deleting it removes all cached data and all updates info files.
    ''' </summary>
    Private Shared m_strCacheFolder As String = "c"
    ''' <summary>
    ''' By default, disk entries live for 5 days, measured from the item's CachedTime when it is
    ''' read.
    ''' </summary>
    Private Shared m_CachedDataExpiresAfter As TimeSpan = New TimeSpan(5, 0, 0, 0)

    Public Shared Property CachedDataExpiresAfter As TimeSpan
        Get
            Return m_CachedDataExpiresAfter
        End Get
        Set(value As TimeSpan)
            m_CachedDataExpiresAfter = value
        End Set
    End Property

    Public Overridable ReadOnly Property LocalStorageProvider As ICCCLocalStorageProvider
        Get
            ' Resolved again on every access rather than held in a field.
            Return FENSALIXLocalStorageProvider.GetLocalStore
        End Get
    End Property

    ''' <summary>
    ''' Only Always items reach disk, and EnsureItemIsStored skips items
    ''' already written. The updates info is rewritten for every database key on each call.
    ''' </summary>
    Public Overridable Sub StoreCacheToDisk(ByVal CachedItems() As FENSALIXCacheItem, ByVal DataSourceInfos As Dictionary(Of String, FENSALIX_DataSource_UpdatesDataTable))
        SyncLock m_CacheLock
            'First the cached data
            For Each CachedItem In CachedItems
                Select Case CachedItem.CacheLevel
                    Case CacheLevel.Always
                        EnsureItemIsStored(CachedItem)
                    Case CacheLevel.ShortDurationOnly
                        'Short duration data is never stored on disk
                End Select
            Next

            'Now the data source infos
            For Each DatabaseKey As String In DataSourceInfos.Keys
                Dim InfoDataTable As FENSALIX_DataSource_UpdatesDataTable = DataSourceInfos(DatabaseKey)
                StoreDataSourceInfoToDisk(DatabaseKey, InfoDataTable)
            Next
        End SyncLock
    End Sub

    Public Overridable Function GetDataSourceUpdatesTable(ByVal DatabaseKey As String) As FENSALIX_DataSource_UpdatesDataTable
        ' Created before the lock. It is returned empty when no file exists or reading fails.
        Dim UpdatesTable As FENSALIX_DataSource_UpdatesDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSource_UpdatesDataTable)(Me)

        SyncLock m_CacheLock
            'Load the data source updates
            Dim DataSourceInfoFile As String = GetFilePathForDatabaseUpdatesInfo(DatabaseKey)

            If LocalStorageProvider.DoesFileExist(m_strCacheAreaName, DataSourceInfoFile) Then
                Try
                    Using stmRead As System.IO.Stream = LocalStorageProvider.GetReadableFileStream(m_strCacheAreaName, DataSourceInfoFile)
                        With UpdatesTable
                            .BeginLoadData()
                            .ReadXml(New System.IO.StreamReader(stmRead))
                            .EndLoadData()
                            stmRead.Flush()
                        End With
                    End Using

                    'And set tham all as UNCHANGED - generally being read from disk is UNCHANGED wrt the server
                    UpdatesTable.AcceptChanges()
                Catch ex As Exception
                    'Swallow as all we care about here is whether it worked or not
                    UpdatesTable.Clear()
                    UpdatesTable.EndLoadData()
                End Try
            End If

            Return UpdatesTable
        End SyncLock
    End Function

    Public Overridable Sub StoreDataSourceInfoToDisk(ByVal DatabaseKey As String, ByVal tblDS As FENSALIX_DataSource_UpdatesDataTable)
        SyncLock m_CacheLock
            'This writes the FENSALIX_DataSource_INFO to disk for the given datasource 
            Try
                'Write to string
                Dim strWriter As New System.IO.StringWriter()
                tblDS.WriteXml(strWriter)

                'Try and delete the file if it exists
                Dim FilePath As String = GetFilePathForDatabaseUpdatesInfo(DatabaseKey)
                LocalStorageProvider.DeleteFile(m_strCacheAreaName, FilePath)

                Using stm As IO.Stream = LocalStorageProvider.GetWritableFileStream(m_strCacheAreaName, FilePath)
                    ' The writer is not disposed. Flush pushes its buffered text into stm
                    ' before the Using closes stm.
                    Dim stmWrite As New System.IO.StreamWriter(stm)
                    stmWrite.Write(strWriter.ToString)
                    stmWrite.Flush()
                End Using
            Catch ex As Exception
                'Throw as a simpler form of exception to make serialization easier
                Throw New FENSALIXCacheException("Exception occurred whilst loading updates info from disk: " & ex.Message, ex)
            End Try
        End SyncLock
    End Sub

    Public Overridable Sub EnsureItemIsStored(ByVal item As FENSALIXCacheItem)
        Dim FilePath As String
        Dim stmWriter As System.IO.StreamWriter

        'Only write out if not been stored before
        If item.HasBeenStoredPermanently = False Then
            SyncLock m_CacheLock
                FilePath = GetFilePathForCacheData(item)
                ' The flag is set before the write, so it stays True even when the write below
                ' throws.
                item.HasBeenStoredPermanently = True

                Try
                    Using stmWrite As System.IO.Stream = LocalStorageProvider.GetWritableFileStream(m_strCacheAreaName, FilePath)
                        stmWriter = New System.IO.StreamWriter(stmWrite)

                        'Write out the data
                        Dim strMetaData As String = String.Format("{1}{0}{2}{0}{3}{0}{4}",
                                                        FENSALIXDataSerializationLibrary.FieldDelimiter,
                                                        item.DatabaseKey,
                                                        item.DataSourceName,
                                                        item.CommandText,
                                                        FENSALIXDataTypeConverter.Convert(Of String)(item.CacheLevel))

                        ' Fields are DatabaseKey, DataSourceName, CommandText and CacheLevel
                        ' in that order, joined by FieldDelimiter. RetrieveData splits them
                        ' and reads the fields by the same positions.
                        stmWriter.WriteLine(strMetaData) 'Put the metadata on the first line
                        stmWriter.Write(item.Data) 'Everything after the first line is our actual data
                        stmWriter.Flush()
                    End Using
                Catch ex As Exception
                    'Throw as a simpler form of exception to make serialization easier
                    Throw New FENSALIXCacheException("Exception occurred whilst saving cache to disk for '" & item.DataSourceName & "': " & ex.Message, ex)
                End Try
            End SyncLock
        End If
    End Sub

    ''' <summary>
    ''' Returns Nothing when there is no file, the file is unreadable, the item is short
    ''' duration, the command text differs or the item has expired. Unreadable, short duration
    ''' and expired files are deleted. Other errors become FENSALIXCacheException.
    ''' </summary>
    Public Overridable Function RetrieveData(ByVal DatabaseKey As String, ByVal DataSourceName As String, ByVal CommandText As String) As FENSALIXCacheItem
        SyncLock m_CacheLock
            Try
                ' Different command texts can map to one file through equal hash codes, which
                ' is why CommandText is compared after reading.
                Dim strFilePath As String = GetFilePathForCacheData(DatabaseKey, DataSourceName, CommandText)
                Dim DataRead As FENSALIXCacheItem = Nothing

                'If the file exists we can read the data
                With LocalStorageProvider
                    If .DoesFileExist(m_strCacheAreaName, strFilePath) Then
                        'Read the first line for metadata information first
                        Try
                            Using stmRead As System.IO.Stream = .GetReadableFileStream(m_strCacheAreaName, strFilePath)
                                Dim stmReader As New System.IO.StreamReader(stmRead)
                                ' Fields 0 to 3 must be present. A shorter file throws, is
                                ' caught below and the file is deleted. The command text may
                                ' span lines, so the fields are split from the whole file: the
                                ' fourth is the cache level, the line break WriteLine put after
                                ' it, then the data.
                                Dim metaData() As String = stmReader.ReadToEnd.Split({FENSALIXDataSerializationLibrary.FieldDelimiter}, 4)
                                Dim levelAndData() As String = metaData(3).Split({Environment.NewLine}, 2, StringSplitOptions.None)
                                metaData(3) = levelAndData(0)

                                'Create the object first
                                DataRead = New FENSALIXCacheItem(levelAndData(1), metaData(0), metaData(1), metaData(2))

                                ' A fourth field that cannot be converted is treated as Always.
                                If metaData.Length >= 4 Then
                                    Try
                                        DataRead.CacheLevel = FENSALIXDataTypeConverter.Convert(Of CacheLevel)(metaData(3))
                                    Catch ex As Exception
                                        DataRead.CacheLevel = CacheLevel.Always
                                    End Try

                                Else
                                    DataRead.CacheLevel = CacheLevel.Always
                                End If
                            End Using
                        Catch ex As Exception
                            FENSALIXTrace.TraceMessage("Exception occurred whilst loading cache from disk for '" & DataSourceName & "'")
                            'Swallow data as we care only about whether it is there or not
                            DataRead = Nothing
                            ' A file that cannot be parsed is deleted, so the next read does
                            ' not fail on it again.
                            Me.RemoveDataForCommand(DatabaseKey, DataSourceName, CommandText)
                        End Try

                        'If cache level is short duration there is never anything on disk
                        If (DataRead IsNot Nothing) AndAlso (DataRead.CacheLevel = CacheLevel.ShortDurationOnly) Then
                            Me.RemoveDataForCommand(DatabaseKey, DataSourceName, CommandText)
                            Return Nothing
                        ElseIf (DataRead IsNot Nothing) AndAlso (DataRead.CommandText = CommandText) Then
                            'Only return the data if it is younger than the cached data expiry time
                            If DataRead.CachedTime.Add(CachedDataExpiresAfter) > FENSALIXDataCache.GetLocalTimeNow() Then
                                ' For example, with the 5-day default an item cached at 10:00
                                ' is returned until 10:00 five days later and is removed after
                                ' that.
                                Return DataRead
                            Else
                                'If the data has expired then clear it out fromm the cache as there can be no expectation
                                'that will ever be required again
                                Me.RemoveDataForCommand(DatabaseKey, DataSourceName, CommandText)
                                Return Nothing
                            End If

                        Else
                            ' A file belonging to a command with the same hash code lands
                            ' here, and it is left in place.
                            Return Nothing
                        End If

                    Else
                        Return Nothing
                    End If
                End With
            Catch ex As Exception
                'Throw as a simpler form of exception to make serialization easier
                Throw New FENSALIXCacheException("Exception occurred whilst loading cache data from disk: " & ex.Message, ex)
            End Try
        End SyncLock
    End Function

    Public Overridable Sub RemoveDataForCommand(ByVal DatabaseKey As String, ByVal DataSourceName As String, ByVal CommandText As String)
        SyncLock m_CacheLock
            Try
                Dim strFilePath As String = GetFilePathForCacheData(DatabaseKey, DataSourceName, CommandText)

                'Remove
                LocalStorageProvider.DeleteFile(m_strCacheAreaName, strFilePath)
            Catch ex As Exception
                'Throw as a simpler form of exception to make serialization easier
                Throw New FENSALIXCacheException("Exception occurred whilst removing cache data from disk: " & ex.Message, ex)
            End Try
        End SyncLock
    End Sub

    Public Overridable Sub RemoveDataForDataSource(ByVal DatabaseKey As String, ByVal DataSourceName As String)
        SyncLock m_CacheLock
            Try
                Dim strFolder As String = GetDirectoryForDataSource(DatabaseKey, DataSourceName)
                ' Deletes every command file under this data source's folder in one step.
                LocalStorageProvider.DeleteFolder(m_strCacheAreaName, strFolder)
            Catch ex As Exception
                'Throw as a simpler form of exception to make serialization easier
                Throw New FENSALIXCacheException("Exception occurred whilst removing cache data from disk: " & ex.Message, ex)
            End Try
        End SyncLock
    End Sub

    Public Overridable Sub RemoveAllCacheData()
        SyncLock m_CacheLock
            Try
                ' Skipped when no provider is available.
                If LocalStorageProvider IsNot Nothing Then
                    LocalStorageProvider.DeleteFolder(m_strCacheAreaName, m_strCacheFolder)
                End If
            Catch ex As Exception
                'Throw as a simpler form of exception to make serialization easier
                Throw New FENSALIXCacheException("Exception occurred whilst removing cache data from disk: " & ex.Message, ex)
            End Try
        End SyncLock
    End Sub

    Protected Shared Function GetDirectoryForDataSource(ByVal DatabaseKey As String, ByVal DataSourceName As String) As String
        Dim Folder As String

        ' Names depend on String.GetHashCode, which .NET does not promise to keep the same
        ' across framework versions or between 32-bit and 64-bit processes. A change in either
        ' leaves existing files unfound.
        Folder = (DatabaseKey & "\" & DataSourceName).GetHashCode.ToString
        Return m_strCacheFolder & "\" & Folder
    End Function

    Protected Shared Function GetFilePathForDatabaseUpdatesInfo(ByVal DatabaseKey As String) As String
        Dim Folder As String
        Dim strFilePath As String

        'Base the name on the database key
        Folder = DatabaseKey.GetHashCode.ToString
        ' Updates info sits directly in the cache folder with ".ci", while command data sits
        ' one folder lower with ".c", for example "c\123.ci" against "c\456\789.c".
        strFilePath = m_strCacheFolder & "\" & Folder & ".ci"
        Return strFilePath
    End Function

    Protected Shared Function GetFilePathForCacheData(ByVal DatabaseKey As String, ByVal DataSourceName As String, ByVal CommandText As String) As String
        Dim strFilePath As String
        Dim Folder As String

        'Base the name on the database key, the data source name and the command text
        Folder = GetDirectoryForDataSource(DatabaseKey, DataSourceName)
        ' A negative hash keeps its minus sign in the name, for example "-12345.c".
        strFilePath = Folder & "\" & CStr(CommandText.GetHashCode) & ".c"

        Return strFilePath
    End Function

    Protected Shared Function GetFilePathForCacheData(ByVal item As FENSALIXCacheItem) As String
        Return GetFilePathForCacheData(item.DatabaseKey, item.DataSourceName, item.CommandText)
    End Function

End Class

''' <summary>
''' Supplies the arguments for the OnDataSourceRemoved functions in FENSALIXLocalCache that is used to track if data is destroyed in the local cache for some reason
''' </summary>
''' <remarks></remarks>
Public Class FENSALIXLocalCacheForDataSourceRemovedEventArgs
    Inherits EventArgs

    ''' <summary>
    ''' Leaves DataSourceName as Nothing.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal DataSourceName As String)
        MyBase.New()
        Me.DataSourceName = DataSourceName
    End Sub

    Public Property DataSourceName As String

End Class
