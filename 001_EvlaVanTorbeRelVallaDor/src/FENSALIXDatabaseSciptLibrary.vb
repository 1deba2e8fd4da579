Imports System.Text.RegularExpressions
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Runs database scripts: whole folders of upgrade scripts or single script texts, over a
''' privileged (SA) connection, and fits script text to whether tenant IDs are in use.
''' </summary>
Public Class FENSALIXDatabaseSciptLibrary
    Inherits CCCbaseDataLibrary(Of FENSALIXDatabaseSciptLibrary)

    Public Sub New()
        Me.New(False)
    End Sub

    Public Sub New(ByVal UseAsLocalInstance As Boolean)
        MyBase.New(UseAsLocalInstance)
    End Sub

#Region "Tenant ID lines"

    ' The token TenantID as a whole word, case-sensitive, so UserTenantID or AddTenantID do not count.
    Private Shared ReadOnly m_TenantIDToken As New Regex("(?<![A-Za-z0-9_])TenantID(?![A-Za-z0-9_])")
    ' A line that holds the token after a leading "--" comment marker.
    Private Shared ReadOnly m_CommentedTenantIDLine As New Regex("^(?<indent>[ \t]*)--[ \t]?(?<rest>.*(?<![A-Za-z0-9_])TenantID(?![A-Za-z0-9_]).*)$", RegexOptions.Multiline)

    ''' <summary>
    ''' Drops every line that names the TenantID column, for databases without tenant IDs. Script
    ''' text keeps the TenantID column and its key part on lines of their own for this.
    ''' </summary>
    Public Shared Function RemoveTenantIDLines(ByVal SQL As String) As String
        If Len(SQL) = 0 OrElse Not m_TenantIDToken.IsMatch(SQL) Then Return SQL

        Dim Result As New System.Text.StringBuilder(SQL.Length)
        Dim LineStart As Integer = 0
        Do While LineStart < SQL.Length
            Dim LineEnd As Integer = SQL.IndexOf(vbLf, LineStart)
            ' The line runs up to and including its line feed.
            Dim NextStart As Integer = If(LineEnd < 0, SQL.Length, LineEnd + 1)
            Dim Line As String = SQL.Substring(LineStart, NextStart - LineStart)
            If Not m_TenantIDToken.IsMatch(Line) Then
                Result.Append(Line)
            End If
            LineStart = NextStart
        Loop
        Return Result.ToString
    End Function

    ''' <summary>
    ''' Turns "--" comment lines that name the TenantID column back into script, for databases
    ''' with tenant IDs. Lines without the column are left as they are.
    ''' </summary>
    Public Shared Function UncommentTenantIDLines(ByVal SQL As String) As String
        If Len(SQL) = 0 Then Return SQL
        Return m_CommentedTenantIDLine.Replace(SQL, "${indent}${rest}")
    End Function

#End Region

#Region "Connection"

    ''' <summary>
    ''' The database of DBInfo reached with the login of the master database connection, which is
    ''' the privileged (SA) login. This library then runs its commands on that connection. Without
    ''' a master connection DBInfo is used as it is.
    ''' </summary>
    Public Function EnsureConnectWithSA(ByVal DBInfo As FENSALIXDatabaseConnectInfo) As FENSALIXDatabaseConnectInfo
        CCCCheck.CheckNotNothing(DBInfo, "DBInfo")

        Dim Result As FENSALIXDatabaseConnectInfo = DBInfo
        Dim MasterDBInfo As FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfoList.FindMasterDatabaseConnectInfo()
        If MasterDBInfo IsNot Nothing Then
            Result = New FENSALIXDatabaseConnectInfo(DBInfo.LogicalDatabaseName, DBInfo.ServerName, DBInfo.PhysicalDatabaseName,
                                                     MasterDBInfo.UseTrustedConnection, MasterDBInfo.LoginName, MasterDBInfo.Password)
            If Not FENSALIXBlankLibrary.IsBlankIgnoreSpaces(DBInfo.ProviderName) Then
                Result.ProviderName = DBInfo.ProviderName
            End If
        End If

        SetDBInfo(Result)
        Return Result
    End Function

    ''' <summary>
    ''' The command library on this library's connection.
    ''' </summary>
    Public ReadOnly Property CommandLibrary As FENSALIXDataCommandLibrary
        Get
            Return DataCommandLibrary
        End Get
    End Property

#End Region

#Region "Running scripts"

    ''' <summary>
    ''' Runs each script file in Folder and its sub-folders, in path order. FileSearchPath picks
    ''' the files (blank gives every .sql file). A script that fails adds its errors to Errors and
    ''' the next script still runs. Returns the number of scripts run.
    ''' </summary>
    Public Function RunScriptsInFolder(ByVal Folder As String, ByVal FileSearchPath As String,
                                       ByVal DBInfo As FENSALIXDatabaseConnectInfo, ByVal Errors As List(Of String)) As Integer
        Dim Count As Integer = 0
        For Each FilePath As String In CCCSQLUpgradeLibrary.GetFiles(Folder, FileSearchPath, "", True)
            Dim Issues As New FENSALIXBrokenRulesList
            Try
                CCCSQLUpgradeLibrary.ExecSQLFromFile(FilePath, False, DBInfo, Issues, True)
            Catch ex As Exception
                Issues.Add(ex.Message, EnforcementLevel.StrictEnforcement)
            End Try
            For Each Rule As FENSALIXBrokenRule In Issues
                Errors.Add(IO.Path.GetFileName(FilePath) & ": " & Rule.Description)
            Next
            Count += 1
        Next
        Return Count
    End Function

    ''' <summary>
    ''' Runs a script text (split at its GO lines, or $$ on MySQL) on DBInfo. Throws when any part
    ''' fails.
    ''' </summary>
    Public Sub RunScriptSQL(ByVal Script As String, ByVal DBInfo As FENSALIXDatabaseConnectInfo)
        Dim Issues As New FENSALIXBrokenRulesList
        CCCSQLUpgradeLibrary.ExecSQLCore(Script, DBInfo, "", Issues, True)
        CCCCheck.CheckIsValid(Issues)
    End Sub

#End Region

End Class
