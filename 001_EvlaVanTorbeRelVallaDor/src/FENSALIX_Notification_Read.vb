' Records that the current user has read notifications by building one INSERT…SELECT statement as
' text and running it through DataCommandLibrary, and defines the data table that holds those read
' records with audit trail recording turned off. Both adapter methods follow the same steps:
' resolve the current user's ID, format the current time with milliseconds, and prefix every table
' with the bracketed message store database name. They differ only in which notifications the
' SELECT picks. A NOT EXISTS guard skips pairs already marked for this user, so repeated calls add
' no rows for them.
#Region " Generated Code "

Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlClient

#Region " Custom DataAdapter "
Public Class FENSALIX_NotificationDataTableAdapter
  Inherits DataAccess.FENSALIXDataTableAdapter
  ''' <summary>
  ''' Writes one read row for each listed ID that exists in the notification table and is still
  ''' unread by this user; IDs with no matching notification row are dropped by the SELECT.
  ''' </summary>
  Public Sub MarkNotificationsAsRead(ByVal NotificationIDs As List(Of Guid))
    ' With an empty list the method returns before building an IN filter that would have no
    ' values.
    If NotificationIDs.Count = 0 Then
      Exit Sub
    End If

    ' With no current user record the variable keeps its initial value, and the statement is still
    ' built and run with it.
    Dim SystemUserID As String = ""
    Dim ThisUser As FENSALIX_SystemUserRow = FENSALIX_SystemUserDataTable.GetCurrentUserRecord
    If ThisUser IsNot Nothing Then
      SystemUserID = FENSALIXDataTypeConverter.Convert(Of String)(ThisUser.SystemUserID)
    End If

    Dim UpdateDateString As String = SQLLanguageWriter.SQLLanguageFormatter.FormatDateValue(FENSALIXDateTimeLibrary.Now, DateTimeOptions.DateAndTimeWithMilliseconds)
    Dim InFilterString As String = SQLLanguageWriter.SQLLanguageFormatter.FormatFilterInListValue(GetType(Guid), NotificationIDs, True, Nothing, True)
    ' Produces "[name]." so each table reference becomes [db].[dbo].[table], aimed at the message
    ' store database.
    Dim DatabaseString As String = FENSALIXStringLibrary.EnsureStringIsEnclosed(FENSALIXDatabaseConnectInfoList.FindMessageStoreDatabaseConnectInfo.PhysicalDatabaseName, "[", "]")
    DatabaseString = DatabaseString & "."

    Dim SQLString = "INSERT INTO " & DatabaseString & "[dbo].[_FENSALIX_Notification_Read] (NotificationID,SystemUserID,ReadDate)" &
    " SELECT N.NotificationID, '" & SystemUserID & "' AS SystemUserID,'" & UpdateDateString & "' AS ReadDate" &
    " FROM " & DatabaseString & "[dbo].[_FENSALIX_Notification] N" &
    " WHERE NotificationID IN " & InFilterString &
    " AND NOT EXISTS (SELECT * FROM " & DatabaseString & "[dbo].[_FENSALIX_Notification_Read] NR " &
    " WHERE N.NotificationID = NR.NotificationID AND '" & SystemUserID & "' = NR.SystemUserID)"

    ' The command carries this adapter's UserProps and names the notification table.
    Dim MyCommand = New DataAccess.FENSALIXDataCommandParameters(SQLString, CommandType.Text, "_FENSALIX_Notification", Me.UserProps)
    DataCommandLibrary.CommandExecute(MyCommand)
  End Sub

  ''' <summary>
  ''' Marks every notification that is addressed to this user or has no SystemUserID, and that this
  ''' user has not yet read.
  ''' </summary>
  Public Sub MarkAllMyNotificationsAsRead()
    Dim SystemUserID As String = ""
    Dim ThisUser As FENSALIX_SystemUserRow = FENSALIX_SystemUserDataTable.GetCurrentUserRecord
    If ThisUser IsNot Nothing Then
      SystemUserID = FENSALIXDataTypeConverter.Convert(Of String)(ThisUser.SystemUserID)
    End If

    Dim UpdateDateString As String = SQLLanguageWriter.SQLLanguageFormatter.FormatDateValue(FENSALIXDateTimeLibrary.Now, DateTimeOptions.DateAndTimeWithMilliseconds)
    Dim DatabaseString As String = FENSALIXStringLibrary.EnsureStringIsEnclosed(FENSALIXDatabaseConnectInfoList.FindMessageStoreDatabaseConnectInfo.PhysicalDatabaseName, "[", "]")
    DatabaseString = DatabaseString & "."

    Dim SQLString = "INSERT INTO " & DatabaseString & "[dbo].[_FENSALIX_Notification_Read] (NotificationID,SystemUserID,ReadDate)" &
    " SELECT N.NotificationID, '" & SystemUserID & "' AS SystemUserID,'" & UpdateDateString & "' AS ReadDate" &
    " FROM " & DatabaseString & "[dbo].[_FENSALIX_Notification] N" &
    " WHERE (SystemUserID = '" & SystemUserID & "' OR SystemUserID IS NULL)" &
    " AND NOT EXISTS (SELECT * FROM " & DatabaseString & "[dbo].[_FENSALIX_Notification_Read] NR " &
    " WHERE N.NotificationID = NR.NotificationID AND '" & SystemUserID & "' = NR.SystemUserID)"

    Dim MyCommand = New DataAccess.FENSALIXDataCommandParameters(SQLString, CommandType.Text, "_FENSALIX_Notification", Me.UserProps)
    DataCommandLibrary.CommandExecute(MyCommand)
  End Sub

End Class
#End Region

#Region " Table FENSALIX_Notification_Read "

Public Class FENSALIX_Notification_ReadDataTable
  Inherits baseFENSALIX_Notification_ReadDataTable

#Region " Constructors "

  ''' <summary>
  ''' The public constructor is marked obsolete to send callers to FENSALIXObjectFactory; the
  ''' protected Boolean overload lets subclasses construct without the warning.
  ''' </summary>
  <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
  Public Sub New()
    MyBase.New()
  End Sub

  Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
    MyBase.New()
  End Sub

#End Region

  Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
    MyBase.JustBuiltSelectCommandText(CommandText)
  End Sub

  ''' <summary>
  ''' Returning False stops read-marking rows from writing audit entries.
  ''' </summary>
  Public Overrides ReadOnly Property ShouldRecordAuditTrail As Boolean
    Get
      Return False
    End Get
  End Property

End Class
#End Region
#End Region
