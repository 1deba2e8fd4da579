''' <summary>
''' Holds one cached string result with its database key, data source name, command text and access
''' statistics. The string is held by a strong reference and by a WeakReference. While the strong
''' one is set, the string cannot be collected. Setting IsItemMarkedForEmptying drops the strong
''' reference so the garbage collector may reclaim the string. Clearing the mark restores the strong
''' reference only if the string is still alive. Reads through Data record the access time and
''' count, while InternalData reads the weak target without recording anything.
''' </summary>
Public Class CCCCacheItem

  Private m_RefKeepAlive As String
  Private m_Ref As WeakReference

  Public ReadOnly DataSourceName As String
  Public ReadOnly CachedTime As DateTime
  Public ReadOnly DatabaseKey As String
  Public ReadOnly CommandText As String
  Public LastAccessedTime As DateTime
  Public NoOfTimesAccessed As Integer
  Public CacheLevel As CacheLevel

  Private m_blnHasBeenStoredPermanently As Boolean

  Public Sub New(ByVal Data As String, ByVal DatabaseKey As String, ByVal DataSourceName As String, ByVal CommandText As String, ByVal CacheLevel As CacheLevel)
    m_RefKeepAlive = Data
    m_Ref = New WeakReference(Data)
    Me.DatabaseKey = DatabaseKey
    Me.DataSourceName = DataSourceName
    Me.CommandText = CommandText
    Me.CachedTime = CCCDataCache.GetLocalTimeNow()
    Me.CacheLevel = CacheLevel
  End Sub

  ''' <summary>
  ''' This overload leaves CacheLevel at its default value.
  ''' </summary>
  Public Sub New(ByVal Data As String, ByVal DatabaseKey As String, ByVal DataSourceName As String, ByVal CommandText As String)
    m_RefKeepAlive = Data
    m_Ref = New WeakReference(Data)
    Me.DatabaseKey = DatabaseKey
    Me.DataSourceName = DataSourceName
    Me.CommandText = CommandText
    Me.CachedTime = CCCDataCache.GetLocalTimeNow()
  End Sub

  Public ReadOnly Property Data() As String
    Get
      ' The strong reference is tried first. Once it is dropped, the weak target is used until the
      ' string is collected, after which Nothing is returned and no access is counted.
      Dim obj As String = m_RefKeepAlive
      If obj Is Nothing Then
        obj = CType(m_Ref.Target, String)
      End If
      If obj Is Nothing Then
        Return Nothing
      Else
        Me.MarkItemAsAccessedNow()
        Return obj
      End If
    End Get
  End Property

  <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
  Friend ReadOnly Property InternalData() As String
    Get
      Return CType(m_Ref.Target, String)
    End Get
  End Property

  Public Sub MarkItemAsAccessedNow()
    Me.LastAccessedTime = CCCDataCache.GetLocalTimeNow()
    Me.NoOfTimesAccessed += 1
  End Sub

  Public ReadOnly Property IsEmpty As Boolean
    Get
      ' True once the string has been collected; a marked item whose string is still alive is not
      ' empty.
      Return Not m_Ref.IsAlive
    End Get
  End Property

  Public Property IsItemMarkedForEmptying As Boolean
    Get
      Return (m_RefKeepAlive Is Nothing)
    End Get
    Set(value As Boolean)
      If value Then
        m_RefKeepAlive = Nothing
      Else
        ' A collected string cannot be brought back, so the item then stays marked for emptying.
        If m_Ref.IsAlive Then
          m_RefKeepAlive = CType(m_Ref.Target, String)
        End If
      End If
    End Set
  End Property

  Public Property HasBeenStoredPermanently As Boolean
    Get
      Return m_blnHasBeenStoredPermanently
    End Get
    Set(value As Boolean)
      m_blnHasBeenStoredPermanently = value
    End Set
  End Property

End Class
