' Holds database and logon override settings chosen at startup, each kept in a plain backing
' field. LoadSettings and SaveSettings do nothing here, so any persistence has to come from a
' derived class. GetDevelStartupOverridesDescription_GetList lists the connection and logon
' overrides that are set, and GetDevelStartupOverridesDescription joins that list into one padded
' summary. ClearDevelStartupOverridesDescription resets exactly the eight overrides the list
' checks, so after it the summary is empty, while the database name, upgrade, sync, user and
' create flags keep their values.
Option Explicit On
Option Strict On
Imports System.Collections.Generic

Public Class FENSALIXDevelStartupOptions
  'This class holds logon information that is set on startup and should only be used on startup for some edge cases

  Inherits CCCbaseSharedReplaceableLibrary(Of FENSALIXDevelStartupOptions)
  Public Sub New()
    MyBase.new(False)
  End Sub

  Public Overridable Sub LoadSettings()
    'Do nothing by default
  End Sub

  ''' <summary>
  ''' Empty like LoadSettings; overriding it is the only way to give it behavior.
  ''' </summary>
  Public Overridable Sub SaveSettings()
  End Sub

  Private _DatabaseConnectionsDBServerNameOverride As String
  Public Property DatabaseConnectionsDBServerNameOverride() As String
    Get
      Return _DatabaseConnectionsDBServerNameOverride
    End Get
    Set(ByVal Value As String)
      _DatabaseConnectionsDBServerNameOverride = Value
    End Set
  End Property

  Private _LogonTypeOverride As String
  Public Property LogonTypeOverride() As String
    Get
      Return _LogonTypeOverride
    End Get
    Set(ByVal Value As String)
      _LogonTypeOverride = Value
    End Set
  End Property

  ''' <summary>
  ''' Defaults to False, which the description treats as no override.
  ''' </summary>
  Private _AllowApplicationLoginFallbackOverride As Boolean
  Public Property AllowApplicationLoginFallbackOverride() As Boolean
    Get
      Return _AllowApplicationLoginFallbackOverride
    End Get
    Set(ByVal Value As Boolean)
      _AllowApplicationLoginFallbackOverride = Value
    End Set
  End Property

  Private _DatabaseConnectionsUserNameOverride As String
  Public Property DatabaseConnectionsUserNameOverride() As String
    Get
      Return _DatabaseConnectionsUserNameOverride
    End Get
    Set(ByVal Value As String)
      _DatabaseConnectionsUserNameOverride = Value
    End Set
  End Property

  ''' <summary>
  ''' The value itself never appears in the description; GetList reports only that it is set, as
  ''' five asterisks.
  ''' </summary>
  Private _DatabaseConnectionsPasswordOverride As String
  Public Property DatabaseConnectionsPasswordOverride() As String
    Get
      Return _DatabaseConnectionsPasswordOverride
    End Get
    Set(ByVal Value As String)
      _DatabaseConnectionsPasswordOverride = Value
    End Set
  End Property

  Private _DBNameMainOverride As String
  Public Property DBNameMainOverride() As String
    Get
      Return _DBNameMainOverride
    End Get
    Set(ByVal Value As String)
      _DBNameMainOverride = Value
    End Set
  End Property

  Private _DBNameMessageStoreOverride As String
  Public Property DBNameMessageStoreOverride() As String
    Get
      Return _DBNameMessageStoreOverride
    End Get
    Set(ByVal Value As String)
      _DBNameMessageStoreOverride = Value
    End Set
  End Property

  Private _DBNameOfflineOverride As String
  Public Property DBNameOfflineOverride() As String
    Get
      Return _DBNameOfflineOverride
    End Get
    Set(ByVal Value As String)
      _DBNameOfflineOverride = Value
    End Set
  End Property

  ''' <summary>
  ''' This flag and the other Boolean settings below, along with DBNameMasterOverride, are neither
  ''' reset by ClearDevelStartupOverridesDescription nor shown in the description.
  ''' </summary>
  Private _ShouldRunDBUpgradeScripts As Boolean
  Public Property ShouldRunDBUpgradeScripts As Boolean
    Get
      Return _ShouldRunDBUpgradeScripts
    End Get
    Set(ByVal Value As Boolean)
      _ShouldRunDBUpgradeScripts = Value
    End Set
  End Property

  Private _SyncLocalMetaDataWithServer As Boolean
  Public Property SyncLocalMetaDataWithServer As Boolean
    Get
      Return _SyncLocalMetaDataWithServer
    End Get
    Set(ByVal Value As Boolean)
      _SyncLocalMetaDataWithServer = Value
    End Set
  End Property

  Private _EnsureUserNameExists As Boolean
  Public Property EnsureUserNameExists As Boolean
    Get
      Return _EnsureUserNameExists
    End Get
    Set(ByVal Value As Boolean)
      _EnsureUserNameExists = Value
    End Set
  End Property

  Private _DBNameMasterOverride As String
  Public Property DBNameMasterOverride() As String
    Get
      Return _DBNameMasterOverride
    End Get
    Set(ByVal Value As String)
      _DBNameMasterOverride = Value
    End Set
  End Property

  Private _ShouldCreateDatabase As Boolean
  Public Property ShouldCreateDatabase() As Boolean
    Get
      Return _ShouldCreateDatabase
    End Get
    Set(ByVal Value As Boolean)
      _ShouldCreateDatabase = Value
    End Set
  End Property


  ''' <summary>
  ''' Despite the name, clears the override values themselves, not a cached text; because these are
  ''' the same eight fields GetList tests, the description becomes "" afterwards.
  ''' </summary>
  Public Overridable Sub ClearDevelStartupOverridesDescription()
    DatabaseConnectionsDBServerNameOverride = Nothing
    LogonTypeOverride = Nothing
    AllowApplicationLoginFallbackOverride = False
    DatabaseConnectionsUserNameOverride = Nothing
    DatabaseConnectionsPasswordOverride = Nothing
    DBNameMainOverride = Nothing
    DBNameMessageStoreOverride = Nothing
    DBNameOfflineOverride = Nothing
  End Sub

  ''' <summary>
  ''' Joins the list with ", " and wraps it with the pad string and a count; for example, with
  ''' LogonTypeOverride "X", DBNameMainOverride "Y" and pad "|", the result is "|Devel Overrides
  ''' (2): LogonType:X, DBNameMain:Y|".
  ''' </summary>
  Public Overridable Function GetDevelStartupOverridesDescription(StringToPadWith As String) As String
    Dim TempStrings As List(Of String) = GetDevelStartupOverridesDescription_GetList()

    Dim Result = ""
    ' With no overrides set, returns "" and the pad string is not added.
    If TempStrings.Count > 0 Then
      For Each TempString In TempStrings
        If Len(Result) > 0 Then
          Result = Result & ", "
        End If
        Result = Result & TempString
      Next
      Result = StringToPadWith & "Devel Overrides (" & TempStrings.Count & "): " & Result & StringToPadWith
    End If
    Return Result
  End Function
  ''' <summary>
  ''' Entries come out in this fixed order; Len treats Nothing and "" alike, so a string override is
  ''' listed only if it has text, and the fallback flag is listed only when True.
  ''' </summary>
  Public Overridable Function GetDevelStartupOverridesDescription_GetList() As List(Of String)
    Dim MyList As New List(Of String)
    If Len(DatabaseConnectionsDBServerNameOverride) > 0 Then
      MyList.Add("DBServerName:" & DatabaseConnectionsDBServerNameOverride)
    End If
    If Len(LogonTypeOverride) > 0 Then
      MyList.Add("LogonType" & ":" & LogonTypeOverride)
    End If
    If AllowApplicationLoginFallbackOverride Then
      MyList.Add("AllowApplicationLoginFallback:True")
    End If
    If Len(DatabaseConnectionsUserNameOverride) > 0 Then
      MyList.Add("DBUserName" & ":" & DatabaseConnectionsUserNameOverride)
    End If
    If Len(DatabaseConnectionsPasswordOverride) > 0 Then
      MyList.Add("DBPassword" & ":" & "*****")
    End If
    If Len(DBNameMainOverride) > 0 Then
      MyList.Add("DBNameMain" & ":" & DBNameMainOverride)
    End If
    If Len(DBNameMessageStoreOverride) > 0 Then
      MyList.Add("DBNameMessageStore" & ":" & DBNameMessageStoreOverride)
    End If
    If Len(DBNameOfflineOverride) > 0 Then
      MyList.Add("DBNameOffline" & ": " & DBNameOfflineOverride)
    End If
    Return MyList
  End Function

End Class
