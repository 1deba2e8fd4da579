''' <summary>
''' This is a simple class to define the returned object type for the data row count query
''' </summary>
Public Class FENSALIXDataRowCountQuery

  Private m_strQuery As String
  Private m_blnIsQueryACountQuery As Boolean

  ''' <summary>
  ''' When blnIsQueryACountQuery is False, strQuery is a data query and not a COUNT query. The
  ''' Custom type passes False this way.
  ''' </summary>
  Public Sub New(ByVal strQuery As String, ByVal blnIsQueryACountQuery As Boolean)
    m_strQuery = strQuery
    m_blnIsQueryACountQuery = blnIsQueryACountQuery
  End Sub

  Public ReadOnly Property Query() As String
    Get
      Return m_strQuery
    End Get
  End Property

  Public ReadOnly Property IsQueryACountQuery() As Boolean
    Get
      Return m_blnIsQueryACountQuery
    End Get
  End Property

End Class
