Imports System.Reflection

''' <summary>
''' Versions of the running software (the program and this framework library) and of a database
''' (the rows of the version table the upgrade scripts keep), and the check that the two match.
''' </summary>
Public Class FENSALIXVersionLibrary

    ''' <summary>How much of the program's version must match the database's at start-up.</summary>
    Public Shared Property VersionCheck As VersionCheckLevel = VersionCheckLevel.MajorAndMinorVersion

    Private Shared Function GetApplicationAssembly() As Assembly
        Dim asm As Assembly = Assembly.GetEntryAssembly()
        If asm Is Nothing Then asm = GetType(FENSALIXVersionLibrary).Assembly
        Return asm
    End Function

    Private Shared Function ToVersion(ByVal v As System.Version) As FENSALIXVersion
        Return New FENSALIXVersion(v.Major, v.Minor, v.Build, v.Revision)
    End Function

    ''' <summary>The version of the program that is running.</summary>
    Public Shared Function GetApplicationVersion() As FENSALIXVersion
        Return ToVersion(GetApplicationAssembly().GetName().Version)
    End Function

    ''' <summary>The version of this framework library.</summary>
    Public Shared Function GetCAFVersion() As FENSALIXVersion
        Return ToVersion(GetType(FENSALIXVersionLibrary).Assembly.GetName().Version)
    End Function

    ''' <summary>The program's informational version (e.g. "3.2.1 beta") or its version.</summary>
    Private Shared Function GetApplicationVersionText() As String
        Dim Info = GetApplicationAssembly().GetCustomAttribute(Of AssemblyInformationalVersionAttribute)()
        If Info IsNot Nothing AndAlso FENSALIXBlankLibrary.IsNotBlank(Info.InformationalVersion) Then Return Info.InformationalVersion
        Return GetApplicationVersion().ToString()
    End Function

    ''' <summary>True when the program's informational version names it a beta.</summary>
    Public Shared Function GetApplicationVersionIsBeta() As Boolean
        Return GetApplicationVersionText().IndexOf("beta", StringComparison.OrdinalIgnoreCase) >= 0
    End Function

    Public Shared Function GetVersionForAboutBox() As String
        Return GetApplicationVersionText()
    End Function

    ''' <summary>The short form shown in a title bar: major.minor.build.</summary>
    Public Shared Function GetVersionForTitleBar() As String
        Dim v As FENSALIXVersion = GetApplicationVersion()
        Return String.Format("{0}.{1}.{2}", v.MajorVersion, v.MinorVersion, v.Build)
    End Function

    ''' <summary>A version from a row of the version table.</summary>
    Public Shared Function GetVersionFromRow(ByVal Row As DataRow) As FENSALIXVersion
        FENSALIXCheck.CheckNotNothing(Row, "Row")
        Dim v As New FENSALIXVersion(FENSALIXDataTypeConverter.Convert(Of Integer)(Row("MajorVersion")),
                                     FENSALIXDataTypeConverter.Convert(Of Integer)(Row("MinorVersion")),
                                     FENSALIXDataTypeConverter.Convert(Of Integer)(Row("Build")),
                                     FENSALIXDataTypeConverter.Convert(Of Integer)(Row("Revision")))
        If Row.Table.Columns.Contains("LogicalName") Then v.LogicalName = FENSALIXDataTypeConverter.Convert(Of String)(Row("LogicalName"))
        Return v
    End Function

    ''' <summary>
    ''' The database's version (the highest of its areas), or Nothing when the database has no
    ''' version table or no version row, i.e. it is not a database of this framework. Nothing is
    ''' created in the database.
    ''' </summary>
    Public Shared Function GetDatabaseVersion(ByVal DBInfo As FENSALIXDatabaseConnectInfo) As FENSALIXVersion
        If DBInfo Is Nothing Then DBInfo = FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo
        If DBInfo Is Nothing Then Return Nothing
        Dim tbl As DataTable
        Try
            tbl = CCCSQLUpgradeLibrary.GetDatabaseVersionCCCFrameworkCoreLoadRecord(DBInfo, "")
        Catch ex As Exception
            Return Nothing
        End Try
        Dim Result As FENSALIXVersion = Nothing
        If tbl IsNot Nothing Then
            For Each Row As DataRow In tbl.Rows
                Dim v As FENSALIXVersion = GetVersionFromRow(Row)
                If Result Is Nothing OrElse v > Result Then Result = v
            Next
        End If
        Return Result
    End Function

    ''' <summary>The version of one area of the database (blank: the only area), 0.0.0.0 when none is stored.</summary>
    Public Shared Function GetDatabaseCAFVersion(ByVal DBInfo As FENSALIXDatabaseConnectInfo, ByVal DatabaseAreaLogicalName As String) As FENSALIXVersion
        Dim v As FENSALIXVersion = CCCSQLUpgradeLibrary.GetDatabaseUpgradeVersion(DBInfo, DatabaseAreaLogicalName)
        If v Is Nothing Then v = New FENSALIXVersion(0, 0, 0, 0)
        Return v
    End Function

    ''' <summary>True when the parts of the two versions that Level names are equal.</summary>
    Public Shared Function DoVersionsMatch(ByVal v1 As FENSALIXVersion, ByVal v2 As FENSALIXVersion, ByVal Level As VersionCheckLevel) As Boolean
        If Level >= VersionCheckLevel.MajorVersion AndAlso v1.MajorVersion <> v2.MajorVersion Then Return False
        If Level >= VersionCheckLevel.MajorAndMinorVersion AndAlso v1.MinorVersion <> v2.MinorVersion Then Return False
        If Level >= VersionCheckLevel.MajorMinorAndRevisionVersion AndAlso v1.Revision <> v2.Revision Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Throws when the program's version and the default database's version differ in the parts
    ''' VersionCheck names. A database without a version is not checked.
    ''' </summary>
    Public Shared Sub CheckApplicationVersionMatchesDatabaseVersion()
        If VersionCheck = VersionCheckLevel.None Then Exit Sub
        Dim DBVersion As FENSALIXVersion = GetDatabaseVersion(FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo)
        If DBVersion Is Nothing Then Exit Sub
        Dim AppVersion As FENSALIXVersion = GetApplicationVersion()
        If Not DoVersionsMatch(AppVersion, DBVersion, VersionCheck) Then
            Throw New FENSALIXBusinessException(String.Format("The application version ({0}) does not match the database version ({1}).", AppVersion, DBVersion))
        End If
    End Sub

    ''' <summary>
    ''' A broken rule when the database's version is below the minimum the database row sets
    ''' (MinMajorVersion.MinMinorVersion.MinRevision); unset parts are not checked.
    ''' </summary>
    Public Shared Function ValidateDBConnectionInfoMinVersion(ByVal DBInfo As FENSALIXDatabaseConnectInfo, ByVal Row As FENSALIX_DatabaseRow) As FENSALIXBrokenRulesList
        Dim Rules As New FENSALIXBrokenRulesList
        If Row Is Nothing OrElse Not Row.MinMajorVersion.HasValue Then Return Rules
        Dim DBVersion As FENSALIXVersion = GetDatabaseVersion(DBInfo)
        If DBVersion Is Nothing Then
            Rules.Add("The database has no version information")
            Return Rules
        End If
        Dim MinVersion As New FENSALIXVersion(Row.MinMajorVersion.Value, Row.MinMinorVersion.GetValueOrDefault(), 0, Row.MinRevision.GetValueOrDefault())
        Dim Compared As New FENSALIXVersion(DBVersion.MajorVersion,
                                            If(Row.MinMinorVersion.HasValue, DBVersion.MinorVersion, 0), 0,
                                            If(Row.MinRevision.HasValue, DBVersion.Revision, 0))
        If Compared < MinVersion Then
            Rules.Add(String.Format("The database version ({0}) is below the minimum version required ({1})", DBVersion, MinVersion))
        End If
        Return Rules
    End Function

End Class
