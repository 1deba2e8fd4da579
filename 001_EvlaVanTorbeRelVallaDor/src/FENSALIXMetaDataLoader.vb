''' <summary>
''' Caches what a subclass's LoadData returns so that later Load calls reuse it until ClearCache;
''' the name, caption and GUID are set once at construction.
''' </summary>
Public MustInherit Class FENSALIXMetaDataLoader(Of T As Class)
    Private m_MetaDataName As String
    Private m_MetaDataCaption As String
    Private m_UniqueID As Guid
    Private m_data As T
    Protected MustOverride Function LoadData() As T
    Public Sub New(MetaDataName As String, MetaDataCaption As String, UniqueID As Guid)
        m_MetaDataName = MetaDataName
        m_MetaDataCaption = MetaDataCaption
        m_UniqueID = UniqueID
    End Sub

    Public ReadOnly Property MetaDataName As String
        Get
            Return m_MetaDataName
        End Get
    End Property

    Public ReadOnly Property MetaDataCaption As String
        Get
            Return m_MetaDataCaption
        End Get
    End Property

    Public ReadOnly Property UniqueID As Guid
        Get
            Return m_UniqueID
        End Get
    End Property

    Public Function Load() As T
        Dim result As T = m_data
        ' A Nothing result from LoadData is never cached, so LoadData runs again on every call.
        If result Is Nothing Then
            result = LoadData()
            ' Stores the result only if the cache is still empty, so concurrent first calls may
            ' each run LoadData and return their own results.
            Threading.Interlocked.CompareExchange(Of T)(m_data, result, Nothing)
        End If
        Return result
    End Function

    Public Sub ClearCache()
        ' The next Load call runs LoadData again.
        m_data = Nothing
    End Sub
End Class
