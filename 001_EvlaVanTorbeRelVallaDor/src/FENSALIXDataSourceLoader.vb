Imports System.Net.Mail
Imports System.Data.OleDb
Imports System.ServiceModel.Channels


Public MustInherit Class FENSALIXDataSourceLoader
  Inherits FENSALIXMetaDataLoader(Of FENSALIXDataSourceDataSet)

  Private m_blnIsAvailableForReports As Boolean
  Private m_strDescriptivetext As String
  Private m_blnIsAvailableForImports As Boolean
  Private m_blnIsAvailableForMessages As Boolean
  Private m_blnIsAvailableForTriggers As Boolean

  Public Sub New(ByVal DataSourceName As String,
                 ByVal Caption As String,
                 ByVal DataSourceID As Guid,
                 ByVal IsAvailableForReports As Boolean,
                 ByVal DescriptiveText As String,
                 ByVal IsAvailableForImports As Boolean,
                 ByVal IsAvailableForMessages As Boolean,
                 ByVal IsAvailableForTriggers As Boolean,
                 ByVal SupportsNotes As Boolean?,
                 ByVal CacheLevel As CacheLevel?,
                 ByVal DataSourceAvailability As DataToUse?)

    MyBase.New(DataSourceName, Caption, DataSourceID)

    If DescriptiveText Is Nothing Then DescriptiveText = ""
    m_blnIsAvailableForReports = IsAvailableForReports
    m_strDescriptivetext = DescriptiveText
    m_blnIsAvailableForImports = IsAvailableForImports
    m_blnIsAvailableForMessages = IsAvailableForMessages
    m_blnIsAvailableForTriggers = IsAvailableForTriggers
    Me.CacheLevel = CacheLevel
    Me.SupportsNotes = SupportsNotes
    Me.DataSourceAvailability = DataSourceAvailability

  End Sub

  ' Holds whether this data source is available for reporting
  Public ReadOnly Property IsAvailableForReports As Boolean
    Get
      Return m_blnIsAvailableForReports
    End Get
  End Property

  Public ReadOnly Property DescriptiveText As String
    Get
      Return m_strDescriptivetext
    End Get
  End Property

  Public ReadOnly Property IsAvailableForImports As Boolean
    Get
      Return m_blnIsAvailableForImports
    End Get
  End Property

  Public ReadOnly Property IsAvailableForMessages As Boolean
    Get
      Return m_blnIsAvailableForMessages
    End Get
  End Property

  Public ReadOnly Property IsAvailableForTriggers As Boolean
    Get
      Return m_blnIsAvailableForTriggers
    End Get
  End Property

  ''' <summary>
  ''' Determines whether this datasource can be cached and at what level
  ''' such as at data source or data item level etc...
  ''' </summary>
  Public Property CacheLevel As CacheLevel?

  ''' <summary>
  ''' If this property is set the system is able to work out if a record has a note.
  ''' </summary>
  Public Property SupportsNotes As Boolean?

  ''' <summary>
  ''' If this property is set, the system can determine if this datasource should be used based on
  ''' the organisations Module selection
  ''' </summary>
  Public Property DataSourceAvailability As DataToUse?
End Class
