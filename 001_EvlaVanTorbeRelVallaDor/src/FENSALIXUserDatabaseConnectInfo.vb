''' <summary>
''' Holds connection details for a user database. IsSystem is always False, and IsFixed returns the
''' flag passed to either constructor rather than anything the base class computes. The two
''' constructors differ only in whether an IsEnabled value is passed on to the base.
''' </summary>
Friend Class FENSALIXUserDatabaseConnectInfo
  Inherits FENSALIXDatabaseConnectInfo

  Private m_blnIsFixedInDB As Boolean

  Public Sub New(ByVal LogicalDatabaseName As String, ByVal ServerName As String, ByVal PhysicalDatabaseName As String, ByVal UseTrustedConnection As Boolean, ByVal LoginName As String, ByVal IsFixed As Boolean, ByVal Password As String)
    MyBase.New(LogicalDatabaseName, ServerName, PhysicalDatabaseName, UseTrustedConnection, LoginName, Password)

    ' Set once here; nothing else in the class changes it.
    Me.m_blnIsFixedInDB = IsFixed
  End Sub

  Public Sub New(ByVal LogicalDatabaseName As String, ByVal ServerName As String, ByVal PhysicalDatabaseName As String, ByVal UseTrustedConnection As Boolean, ByVal LoginName As String, ByVal IsFixed As Boolean, ByVal Password As String, ByVal IsEnabled As Boolean)
    MyBase.New(LogicalDatabaseName, ServerName, PhysicalDatabaseName, UseTrustedConnection, LoginName, Password, IsEnabled)

    Me.m_blnIsFixedInDB = IsFixed
  End Sub

  Public Overrides ReadOnly Property IsSystem() As Boolean
    Get
      Return False
    End Get
  End Property

  Public Overrides ReadOnly Property IsFixed() As Boolean
    Get
      Return Me.m_blnIsFixedInDB
    End Get
  End Property

End Class
