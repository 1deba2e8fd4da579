''' <summary>
''' Technical exception whose construction turns off all data caching through
''' CCCDataCache.DisableAllCaching, whether or not it is ever thrown; its Message adds a line saying
''' so.
''' </summary>
Public Class CCCCacheException
  Inherits CCCTechnicalException


  Public Sub New(ByVal Message As String)
    MyBase.New(Message)
    CCCDataCache.DisableAllCaching = True
  End Sub

  Public Sub New(ByVal Message As String, ByVal innerException As Exception)
    MyBase.New(Message, innerException)
    CCCDataCache.DisableAllCaching = True
  End Sub

  Public Overrides ReadOnly Property Message As String
    Get
      Return MyBase.Message & vbNewLine &
            "NOTE: Data Caching has now been turned off"

    End Get
  End Property


End Class
