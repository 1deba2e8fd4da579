' Keeps a key/value store that every instance in the process shares, plus a SessionList that
' records when each key was written and last read, so that temporary entries can be dropped. The
' shared SetItem, GetItem and RemoveItem go through the instance from GetInstance into overridable
' Core methods, so a replacement instance can change the behaviour while callers stay the same.
' Each read of an ordinary key refreshes its SessionList entry and may start UpdateSessionList.
' GetAllSessionValues and GetAllSessionTypes report the whole store, and the comparer below sorts
' the type tallies.
Imports System.Collections.Concurrent
Public Class FENSALIXSessionStore
    Inherits CCCbaseSharedReplaceableLibrary(Of FENSALIXSessionStore)

    'This provides the storage space described in Microsoft's page: http://msdn.microsoft.com/en-us/library/75x4ae6d.aspx 
    'There is a var server-side as well, in HttpContext.Current.Items, and it is just that.

    Private Shared m_DefaultStore As ConcurrentDictionary(Of String, Object) = New ConcurrentDictionary(Of String, Object)

    Public Sub New()
        MyBase.New(False)
    End Sub
    Public Sub New(UseAsLocalInstance As Boolean)
        MyBase.New(UseAsLocalInstance)
    End Sub

    ''' <summary>
    ''' New entries set through this overload start as kept for the whole session, so purge passes
    ''' leave them alone.
    ''' </summary>
    Public Shared Sub SetItem(Of T)(ByVal Key As String, ByVal Item As T)
        SetItem(Of T)(Key, Item, True)
    End Sub
    ''' <summary>
    ''' A Nothing item deletes the key instead of storing it, so GetItem cannot tell a cleared key
    ''' from one that was never set. A Nullable such as DateTime? with no value counts as Nothing
    ''' here.
    ''' </summary>
    Public Shared Sub SetItem(Of T)(ByVal Key As String, ByVal Item As T, ByVal KeepForWholeSession As Boolean)
        If Item Is Nothing Then
            GetInstance().RemoveItemCore(Key)
        Else
            GetInstance().SetItemCore(Of T)(Key, Item, KeepForWholeSession)
        End If
    End Sub
    ''' <summary>
    ''' Writes only the value and its SessionList entry. Unlike a read, it never starts a purge
    ''' pass.
    ''' </summary>
    Protected Overridable Sub SetItemCore(Of T)(ByVal Key As String, ByVal Item As T, ByVal KeepForWholeSession As Boolean)
        m_DefaultStore(Key) = Item
        SetItemCore_AddToSessionList(Key, Item, KeepForWholeSession)
    End Sub

    Public Shared Function GetItem(Of T)(ByVal Key As String) As T
        Return GetInstance().GetItemCore(Of T)(Key)
    End Function
    ''' <summary>
    ''' Returns the default of T (0 for Integer, Nothing for reference and Nullable types) when the
    ''' key is missing and also when the cast fails, because the exception is caught. A hit
    ''' refreshes SessionList before the cast, so a read that then fails conversion still counts as
    ''' an access.
    ''' </summary>
    Protected Overridable Function GetItemCore(Of T)(ByVal Key As String) As T
        Try
            Dim result As Object = Nothing
            m_DefaultStore.TryGetValue(Key, result)

            If result Is Nothing Then
                Return Nothing
            Else
                GetItemCore_AddToSessionList(Key, result)
                Return CType(result, T)
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Any key ending in "___SessionList" or "___ReportViewerLastRun" is skipped. Skipping the
    ''' first keeps the SessionList getter, which reads through GetItemCore, from recursing back
    ''' into this method.
    ''' </summary>
    Protected Overridable Sub GetItemCore_AddToSessionList(ByVal Key As String, ByVal Value As Object)
        If Key.EndsWith("___SessionList") = False AndAlso Key.EndsWith("___ReportViewerLastRun") = False Then
            With SessionList
                Dim ItemInfo As FENSALIXSessionStoreItemInfo = Nothing
                .TryGetValue(Key, ItemInfo)

                If ItemInfo Is Nothing Then
                    ItemInfo = New FENSALIXSessionStoreItemInfo
                    ItemInfo.Key = Key
                    ItemInfo.Created = FENSALIXDateTimeLibrary.UtcNow

                End If
                ' LastAccessed is set only here, never by SetItem. An entry that is written but
                ' never read keeps LastAccessed Nothing, so UpdateSessionList_IsOKToRemove never
                ' removes it.
                ItemInfo.LastAccessed = FENSALIXDateTimeLibrary.UtcNow
                ItemInfo.Value = Value
                .Item(Key) = ItemInfo

                UpdateSessionList()
            End With
        End If
    End Sub

    Public Shared Function RemoveItem(ByVal Key As String) As Boolean
        Return GetInstance().RemoveItemCore(Key)
    End Function
    ''' <summary>
    ''' The result tells whether the value was in the store. The SessionList entry is removed either
    ''' way, so a key that has only a SessionList entry is still cleared and the method returns
    ''' False.
    ''' </summary>
    Protected Overridable Function RemoveItemCore(ByVal Key As String) As Boolean
        Dim Result As Boolean = False
        Try
            Result = m_DefaultStore.TryRemove(Key, Nothing)
        Catch ex As Exception
            Result = False
        End Try

        RemoveItemCore_RemoveFromSessionList(Key)

        Return Result
    End Function
    Protected Overridable Sub RemoveItemCore_RemoveFromSessionList(ByVal Key As String)
        SessionList.TryRemove(Key, Nothing)
    End Sub

    ''' <summary>
    ''' Loops over a ToArray snapshot, so concurrent writes cannot disturb the loop. Internal keys
    ''' such as "___SessionList" are included in the result.
    ''' </summary>
    Public Overridable Function GetAllSessionValues() As FENSALIXSessionKeyValue()
        Dim ReturnArrayToMake As New List(Of FENSALIXSessionKeyValue)
        If m_DefaultStore Is Nothing = False Then
            For Each Pair As KeyValuePair(Of String, Object) In m_DefaultStore.ToArray()
                ReturnArrayToMake.Add(New FENSALIXSessionKeyValue(Pair.Key, Pair.Value))
            Next
        End If

        Return ReturnArrayToMake.ToArray
    End Function

    Public Enum GetAllSessionTypesSortBy
        None
        TypeASC
        TypeDESC
        InstanceCountASC
        InstanceCountDESC
    End Enum
    ''' <summary>
    ''' Counts stored values by runtime type and tallies every Nothing value into one entry whose
    ''' type is Nothing. Example: the values "a", "b", 5 and Nothing give (String, 2), (Int32, 1)
    ''' and (Nothing, 1), and the Nothing entry is appended last before any sort. None keeps the
    ''' dictionary's enumeration order.
    ''' </summary>
    Public Function GetAllSessionTypes(ByVal SortBy As GetAllSessionTypesSortBy) As FENSALIXSessionTypeValue()

        Dim TypeCounterDict As New Dictionary(Of Type, Integer)
        Dim NullReferences As Integer = 0


        For Each item In GetAllSessionValues()  'Puts values in dictionary groupping types
            Dim t As Type = Nothing

            If item.Value Is Nothing = False Then
                t = item.Value.GetType
            End If

            If t Is Nothing = False Then
                If TypeCounterDict.ContainsKey(t) Then
                    TypeCounterDict(t) += 1
                Else
                    TypeCounterDict.Add(t, 1)
                End If
            Else
                NullReferences += 1
            End If
        Next


        Dim Output As New List(Of FENSALIXSessionTypeValue)

        For Each key As Type In TypeCounterDict.Keys
            Dim Item As New FENSALIXSessionTypeValue(key, TypeCounterDict(key))
            Output.Add(Item)
        Next
        If NullReferences > 0 Then
            Dim Item As New FENSALIXSessionTypeValue(Nothing, NullReferences)
            Output.Add(Item)
        End If

        Dim OutputArray() As FENSALIXSessionTypeValue
        If SortBy = GetAllSessionTypesSortBy.None Then
            'Unsorted
            OutputArray = Output.ToArray()
        Else
            'Sorts items
            OutputArray = Output.ToArray()
            Array.Sort(OutputArray, New FENSALIXSessionTypeValueComparer(SortBy))
        End If

        Return OutputArray

    End Function

    ''' <summary>
    ''' Returns the dictionary stored under "___SessionList" and creates it on first use. GetOrAdd
    ''' gives all concurrent first callers the same dictionary. Only the caller whose new list won
    ''' then runs SetItemCore, which gives the list its own SessionList entry, kept for the whole
    ''' session.
    ''' </summary>
    Public ReadOnly Property SessionList() As ConcurrentDictionary(Of String, FENSALIXSessionStoreItemInfo)
        Get
            Dim myreturn As ConcurrentDictionary(Of String, FENSALIXSessionStoreItemInfo) = GetItemCore(Of ConcurrentDictionary(Of String, FENSALIXSessionStoreItemInfo))("___SessionList")

            If myreturn Is Nothing Then
                Dim NewList As New ConcurrentDictionary(Of String, FENSALIXSessionStoreItemInfo)
                myreturn = CType(m_DefaultStore.GetOrAdd("___SessionList", NewList), ConcurrentDictionary(Of String, FENSALIXSessionStoreItemInfo))
                If myreturn Is NewList Then
                    SetItemCore(Of ConcurrentDictionary(Of String, FENSALIXSessionStoreItemInfo))("___SessionList", myreturn, True)
                End If
            End If

            Return myreturn
        End Get
    End Property
    ''' <summary>
    ''' Created is stamped on every write, so it reflects the latest SetItem and not the first.
    ''' KeepForWholeSession can only be lowered here: False marks the entry temporary, and True
    ''' leaves the existing flag unchanged. A temporary key therefore stays temporary through later
    ''' default SetItem calls until RemoveItem drops its entry.
    ''' </summary>
    Protected Sub SetItemCore_AddToSessionList(ByVal Key As String, ByVal Value As Object, ByVal KeepForWholeSession As Boolean)
        With SessionList
            Dim ItemInfo As FENSALIXSessionStoreItemInfo = Nothing
            .TryGetValue(Key, ItemInfo)

            If ItemInfo Is Nothing Then
                ItemInfo = New FENSALIXSessionStoreItemInfo
                ItemInfo.Key = Key

            End If
            ItemInfo.Created = FENSALIXDateTimeLibrary.UtcNow
            ItemInfo.Value = Value
            If KeepForWholeSession = False Then
                ItemInfo.KeepForWholeSession = KeepForWholeSession
            End If
            .Item(Key) = ItemInfo
        End With
    End Sub

    ''' <summary>
    ''' The key's suffix keeps reads of this value out of SessionList, and setting Nothing removes
    ''' the key.
    ''' </summary>
    Public Shared Property ReportViewerLastRunInThisSession() As DateTime?
        Get
            Return GetItem(Of DateTime?)("___ReportViewerLastRun")
        End Get
        Set(ByVal value As DateTime?)
            SetItem(Of DateTime?)("___ReportViewerLastRun", value)
        End Set
    End Property

    ''' <summary>
    ''' Minimum number of seconds between purge passes in UpdateSessionList. The value is shared by
    ''' all instances.
    ''' </summary>
    Public Shared Property NumberOfSecondsToUpdateSessionAfter As Integer = 10
    ''' <summary>
    ''' With 300, a temporary entry last read 301 seconds ago is removed on the next purge pass,
    ''' while one read exactly 300 seconds ago stays.
    ''' </summary>
    Public Shared Property NumberOfSecondsToKeepTempItemsInSession As Integer = 300

    ''' <summary>
    ''' Held per instance, unlike the shared store, so each instance throttles its own purge passes.
    ''' </summary>
    Private m_LastUpdatedSessionList As DateTime?
    ''' <summary>
    ''' A pass runs only when no pass has run before or when at least
    ''' NumberOfSecondsToUpdateSessionAfter seconds have passed. With 10 and a pass at 0 s, a call
    ''' at 9 s is skipped and a call at 10 s runs. The timestamp is stamped before the pass starts.
    ''' </summary>
    Protected Overridable Sub UpdateSessionList()
        Dim CurrentSessionList As ConcurrentDictionary(Of String, FENSALIXSessionStoreItemInfo)
        If m_LastUpdatedSessionList Is Nothing OrElse FENSALIXDateTimeLibrary.UtcNow.Subtract(m_LastUpdatedSessionList.Value).TotalSeconds >= NumberOfSecondsToUpdateSessionAfter Then
            m_LastUpdatedSessionList = FENSALIXDateTimeLibrary.UtcNow

            CurrentSessionList = SessionList
            ' Locking the SessionList object stops two passes from overlapping. Looping over a
            ' ToArray copy lets RemoveItemCore delete entries from this same dictionary during the
            ' loop.
            SyncLock CurrentSessionList
                For Each item In CurrentSessionList.Values.ToArray
                    ' Entries kept for the whole session are never purged, whatever their age.
                    If item.KeepForWholeSession = False AndAlso UpdateSessionList_IsOKToRemove(item) = True Then
                        RemoveItemCore(item.Key)
                    End If
                Next

                UpdateSessionList_WorkWithOtherItems()
            End SyncLock

        End If
    End Sub
    ''' <summary>
    ''' For a never-read entry (LastAccessed Nothing) this returns False, so such entries are not
    ''' removed.
    ''' </summary>
    Protected Overridable Function UpdateSessionList_IsOKToRemove(ByVal item As FENSALIXSessionStoreItemInfo) As Boolean

        'returns True if the item has not been accessed recently
        Return item.LastAccessed Is Nothing = False AndAlso FENSALIXDateTimeLibrary.UtcNow.Subtract(item.LastAccessed.Value).TotalSeconds > NumberOfSecondsToKeepTempItemsInSession

    End Function
    ''' <summary>
    ''' Empty hook that runs inside the SessionList lock after each purge loop, for subclasses to
    ''' extend.
    ''' </summary>
    Protected Overridable Sub UpdateSessionList_WorkWithOtherItems()

    End Sub


    ''' <summary>
    ''' One SessionList entry. KeepForWholeSession starts True, so an entry is kept unless a SetItem
    ''' call passes False.
    ''' </summary>
    Public Class FENSALIXSessionStoreItemInfo
        Public Property Created As DateTime?
        Public Property LastAccessed As DateTime?
        Public Property Key As String
        Public Property KeepForWholeSession As Boolean = True
        Public Property Value As Object

    End Class

End Class

''' <summary>
''' Read-only key and value pair, produced by GetAllSessionValues from a snapshot of the store.
''' </summary>
Public Class FENSALIXSessionKeyValue
    Private m_strKey As String

    Public Sub New(ByVal Key As String, ByVal Value As Object)
        m_strKey = Key
        m_Value = Value
    End Sub

    Public ReadOnly Property Key() As String
        Get
            Return m_strKey
        End Get
    End Property
    Private m_Value As Object
    Public ReadOnly Property Value() As Object
        Get
            Return m_Value
        End Get
    End Property

End Class

''' <summary>
''' Read-only tally of a runtime type and how many stored values had it. A Nothing type stands for
''' values that were Nothing.
''' </summary>
Public Class FENSALIXSessionTypeValue

    Private m_SessionItemType As Type
    Private m_InstanceCount As Integer

    Public Sub New(ByVal SessionItemType As Type, ByVal InstanceCount As Integer)
        m_SessionItemType = SessionItemType
        m_InstanceCount = InstanceCount
    End Sub

    Public ReadOnly Property SessionItemType() As Type
        Get
            Return m_SessionItemType
        End Get
    End Property

    Public ReadOnly Property InstanceCount() As Integer
        Get
            Return m_InstanceCount
        End Get
    End Property


End Class

''' <summary>
''' Orders type tallies for Array.Sort by the chosen GetAllSessionTypesSortBy. None, any other
''' value, or a Nothing argument compares as equal.
''' </summary>
Public Class FENSALIXSessionTypeValueComparer
    Implements IComparer(Of FENSALIXSessionTypeValue)

    Private m_SortBy As FENSALIXSessionStore.GetAllSessionTypesSortBy


    Public Sub New(ByVal SortBy As FENSALIXSessionStore.GetAllSessionTypesSortBy)
        m_SortBy = SortBy
    End Sub

    Public Function Compare(x As FENSALIXSessionTypeValue, y As FENSALIXSessionTypeValue) As Integer Implements IComparer(Of FENSALIXSessionTypeValue).Compare

        If x Is Nothing = False AndAlso y Is Nothing = False Then

            If Me.m_SortBy = FENSALIXSessionStore.GetAllSessionTypesSortBy.InstanceCountASC Then
                If x.InstanceCount < y.InstanceCount Then
                    Return -1
                ElseIf x.InstanceCount > y.InstanceCount Then
                    Return 1
                Else
                    Return 0
                End If
            ElseIf Me.m_SortBy = FENSALIXSessionStore.GetAllSessionTypesSortBy.InstanceCountDESC Then
                If x.InstanceCount < y.InstanceCount Then
                    Return 1
                ElseIf x.InstanceCount > y.InstanceCount Then
                    Return -1
                Else
                    Return 0
                End If
            ElseIf Me.m_SortBy = FENSALIXSessionStore.GetAllSessionTypesSortBy.TypeASC Then
                If x.SessionItemType Is Nothing AndAlso y.SessionItemType Is Nothing Then
                    Return 0
                ElseIf x.SessionItemType Is Nothing = False AndAlso y.SessionItemType Is Nothing Then
                    Return 1
                ElseIf x.SessionItemType Is Nothing AndAlso y.SessionItemType Is Nothing = False Then
                    Return -1
                ElseIf x.SessionItemType.FullName < y.SessionItemType.FullName Then
                    Return -1
                ElseIf x.SessionItemType.FullName > y.SessionItemType.FullName Then
                    Return 1
                Else
                    Return 0
                End If
            ElseIf Me.m_SortBy = FENSALIXSessionStore.GetAllSessionTypesSortBy.TypeDESC Then
                If x.SessionItemType Is Nothing AndAlso y.SessionItemType Is Nothing Then
                    Return 0
                ElseIf x.SessionItemType Is Nothing = False AndAlso y.SessionItemType Is Nothing Then
                    Return -1
                ElseIf x.SessionItemType Is Nothing AndAlso y.SessionItemType Is Nothing = False Then
                    Return 1
                ElseIf x.SessionItemType.FullName < y.SessionItemType.FullName Then
                    Return 1
                ElseIf x.SessionItemType.FullName > y.SessionItemType.FullName Then
                    Return -1
                Else
                    Return 0
                End If
            Else
                Return 0
            End If
        Else
            Return 0
        End If

    End Function
End Class
