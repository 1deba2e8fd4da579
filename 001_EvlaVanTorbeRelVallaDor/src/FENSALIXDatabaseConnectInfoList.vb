Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Process-wide registry of database connection infos, held in shared lists. Entries are matched by
''' logical name, ignoring case. Enabled entries and disabled ones (for example Snapshots) live in
''' separate lists, and disabled ones are only returned when a caller passes
''' AlwaysAllowReturnDisabledDBInfo.
''' </summary>
Public Class FENSALIXDatabaseConnectInfoList

#Region "Member variables"
    Private Shared m_lstDBInfos As List(Of FENSALIXDatabaseConnectInfo)
    Private Shared m_lstDBInfoLock As New Object
    Private Shared m_lstDisabledDBInfos As List(Of FENSALIXDatabaseConnectInfo)
    Private Shared m_blnIsInitialising As Boolean
#End Region

#Region "Properties"
    Private Shared ReadOnly Property DatabaseConnectInfoList() As List(Of FENSALIXDatabaseConnectInfo)
        Get
            If m_lstDBInfos Is Nothing Then
                SyncLock m_lstDBInfoLock
                    If m_lstDBInfos Is Nothing Then
                        m_lstDBInfos = New List(Of FENSALIXDatabaseConnectInfo)()
                    End If
                End SyncLock
            End If
            Return (m_lstDBInfos)
        End Get
    End Property
    Private Shared ReadOnly Property DisabledDatabaseConnectInfoList() As List(Of FENSALIXDatabaseConnectInfo)
        Get
            If m_lstDisabledDBInfos Is Nothing Then
                SyncLock m_lstDBInfoLock
                    If m_lstDisabledDBInfos Is Nothing Then
                        m_lstDisabledDBInfos = New List(Of FENSALIXDatabaseConnectInfo)()
                    End If
                End SyncLock
            End If
            Return (m_lstDisabledDBInfos)
        End Get
    End Property
    Private Shared Sub CheckInitialised()
        If (m_blnIsInitialising) Then
            'Do nothing
        End If
    End Sub
#End Region

    Public Shared Function FindDatabaseConnectInfo(ByVal Table As FENSALIXDataTable, ByVal ReturnDefaultIfNotFound As Boolean) As FENSALIXDatabaseConnectInfo
        Return FindDatabaseConnectInfo(Table, ReturnDefaultIfNotFound, False)
    End Function

    ''' <summary>
    ''' The order of type tests matters. An ad hoc table is tested before a report table, and both
    ''' before the table's own offline flag. A table matching an earlier case never reaches the
    ''' later ones.
    ''' </summary>
    Friend Shared Function FindDatabaseConnectInfo(ByVal Table As FENSALIXDataTable, ByVal ReturnDefaultIfNotFound As Boolean, ByVal AlwaysAllowReturnDisabledDBInfo As Boolean) As FENSALIXDatabaseConnectInfo
        FENSALIXCheck.CheckNotNothing(Table, "Table")

        Dim DBInfo As FENSALIXDatabaseConnectInfo
        DBInfo = Nothing

        'The action proc to be executed can point to a different DB in cases where data is being moved from one DB to another
        Dim AdHocTable As FENSALIXAdHocDataTable = TryCast(Table, FENSALIXAdHocDataTable)
        Dim ReportTable As FENSALIXReportDataTable = TryCast(Table, FENSALIXReportDataTable)

        If (AdHocTable IsNot Nothing) Then
            'If the AdHocTable has had a DBInfo explicitly assigned to it then use that, otherwise use the current DBInfo
            If (AdHocTable.DBInfo IsNot Nothing) Then
                DBInfo = AdHocTable.DBInfo
            Else
                DBInfo = FENSALIXDatabaseConnectInfo.CurrentDBInfo
            End If
        ElseIf (ReportTable IsNot Nothing) Then
            'In the WINING system OR if this is the 'main report' in the WIN system we need to find the DBInfo for the table based on the data source type. We can only do that from the report row (as the table might not point to the data source that was used)

            Dim ReportDefinition As FENSALIXReportDataSet = ReportTable.ReportDefinition

            ' This offline path looks up the offline database by the report's default database
            ' logical name, using the overload that never returns disabled DBInfos.
            ' AlwaysAllowReturnDisabledDBInfo has no effect here.
            If (ReportDefinition.ReportRow.UseOfflineData.GetValueOrDefault() AndAlso Not FENSALIXOfflineDataLibrary.GetUseNewOfflineCode()) Then
                'OFFLINE ONLY: Don't use the fallover database connection info for Offline tables to ensure a primary key DELETE error will NOT occur
                Dim OfflineDBInfo As FENSALIXDatabaseConnectInfo
                OfflineDBInfo = FindDatabaseConnectInfoDefault(ReportDefinition, ReturnDefaultIfNotFound)
                OfflineDBInfo = FindOfflineDatabaseConnectInfo(OfflineDBInfo.LogicalDatabaseName)

                DBInfo = OfflineDBInfo
            Else
                DBInfo = FindDatabaseConnectInfoDefault(ReportDefinition, ReturnDefaultIfNotFound)
            End If

        ElseIf (Table.UseOfflineData AndAlso Not FENSALIXOfflineDataLibrary.GetUseNewOfflineCode()) Then
            'BEWARE: Use the passed-in Table for the datasource definition if populated. We cannot use the ReportTable above since the report may not have the latest datasource
            DBInfo = FindOfflineDatabaseConnectInfo(Table.DataSourceDefinition, AlwaysAllowReturnDisabledDBInfo)
        Else
            'The default case is to derive the DBInfo from the TableRow's DataSource
            DBInfo = FindDatabaseConnectInfo(Table.DataSourceDefinitionRow, ReturnDefaultIfNotFound, AlwaysAllowReturnDisabledDBInfo)
        End If

        ' This catches a Nothing from any branch above, including an offline lookup that found no
        ' Offline or Snapshots database.
        If (DBInfo Is Nothing) AndAlso (ReturnDefaultIfNotFound) Then
            'Always return a DBInfo if we would otherwise get nothing
            DBInfo = FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo
        End If

        Return DBInfo
    End Function

    Public Shared Function FindDatabaseConnectInfo(ByVal DataSourceDefinition As FENSALIXDataSourceDataSet, ByVal ReturnDefaultIfNotFound As Boolean) As FENSALIXDatabaseConnectInfo
        If (DataSourceDefinition Is Nothing) Then
            If (ReturnDefaultIfNotFound) Then
                Return FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo
            Else
                Return Nothing
            End If
        Else
            Return FindDatabaseConnectInfo(DataSourceDefinition.DataSourceRow, ReturnDefaultIfNotFound)
        End If
    End Function

    Public Shared Function FindDatabaseConnectInfo(ByVal DataSourceDefinitionRow As FENSALIX_DataSourceRow, ByVal ReturnDefaultIfNotFound As Boolean) As FENSALIXDatabaseConnectInfo
        Return FindDatabaseConnectInfo(DataSourceDefinitionRow, ReturnDefaultIfNotFound, False)
    End Function

    ''' <summary>
    ''' Resolution order is: no row, then OLEDB, then an explicit database name ("*" means the
    ''' current DBInfo), then a blank database name. ReturnDefaultIfNotFound only matters for a
    ''' missing row or an unknown explicit name. A blank name always resolves to the main or default
    ''' database.
    ''' </summary>
    Friend Shared Function FindDatabaseConnectInfo(ByVal DataSourceDefinitionRow As FENSALIX_DataSourceRow, ByVal ReturnDefaultIfNotFound As Boolean, ByVal AlwaysAllowReturnDisabledDBInfo As Boolean) As FENSALIXDatabaseConnectInfo
        If (DataSourceDefinitionRow Is Nothing) Then
            If (ReturnDefaultIfNotFound) Then
                Return FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo
            Else
                Return Nothing
            End If
        ElseIf (DataSourceDefinitionRow.IsOLEDB) Then

            ' Any DBInfo is accepted here, including a disabled one if allowed. Only when nothing
            ' is found does it fall back to the main system database. The check below throws if
            ' that is also unset.
            Dim DBInfo As FENSALIXDatabaseConnectInfo = FindOLEDBOfflineDatabaseConnectInfo(DataSourceDefinitionRow, AlwaysAllowReturnDisabledDBInfo)

            'OLEDB offline is not used yet as a DBInfo has not been created, if we cannot find one just use the main System DB
            If (DBInfo Is Nothing) Then
                DBInfo = FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo
            End If

            FENSALIXCheck.CheckCondition((DBInfo IsNot Nothing), "Could not locate DBInfo for OLEDB Data Source")

            Return (DBInfo)
        Else
            'If the database name is specified then use that to locate the corresponding dbinfo
            'except if * (the current DB) is specified

            Dim DataSourceDefinitionName As String = DataSourceDefinitionRow.DataSourceName

            If (Len(DataSourceDefinitionRow.DatabaseName) > 0) Then
                If (DataSourceDefinitionRow.DatabaseName = "*") Then
                    'NOTE: * DataSourceDefinitionName will be used to always look within the main database and any related databases e.g. Offline/InfinitelyScrollable
                    Return FENSALIXDatabaseConnectInfo.CurrentDBInfo

                Else
                    Dim DBInfo As FENSALIXDatabaseConnectInfo = FindDatabaseConnectInfo(DataSourceDefinitionRow.DatabaseName, AlwaysAllowReturnDisabledDBInfo)

                    If (DBInfo IsNot Nothing) Then
                        Return (DBInfo)
                    ElseIf (ReturnDefaultIfNotFound) Then
                        'If no DBInfo is found in the VB config file then just default to the MAIN DB because we need to keep the LAN process executing
                        'and so be 100% sure that the DBInfo is returned.
                        'NOTE: ReportLine records can be marked as offline for example FTS clicks for non marketing users. In this case, the ReportLine may contain a database
                        '      name which is not configured. However if the FTS report is viewed by a marketing user then online data is actually required.

                        Return FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo
                    Else
                        Return Nothing
                    End If
                End If
            ElseIf (ReturnDefaultIfNotFound) OrElse (Len(DataSourceDefinitionRow.DatabaseName) = 0) Then
                'No database is specified in the DataSource definition. This usually (but sometimes incorrectly) indicates that it's one of the FENSALIX_ tables in the MAIN database
                '(where the database name is always blank).
                'Also some report DataSource records just have a blank database name (e.g. the main system logon DataSource 'New User')

                If (DataSourceDefinitionName.StartsWith("_FENSALIX_", StringComparison.OrdinalIgnoreCase)) Then

                    'This is the absolute last resort to find out if we should be using the Main DB or the Default DB.
                    'This results in a default to Main DB if we get to here - this should only be in the initial stages of bootstrapping
                    Dim CurrentReport As FENSALIXReportDataSet = FENSALIXTransactionScope.FindAnyReportCurrentlyBeingExecuted()

                    ' With no report currently executing, this stays NotLinked, so every
                    ' "_FENSALIX_" source resolves to the main system database.
                    Dim ReportLinkType As ReportLinkType = ReportLinkType.NotLinked

                    If (CurrentReport IsNot Nothing) Then
                        ReportLinkType = CurrentReport.ReportLinkType
                    End If

                    ' "Report" is tested before "DataSource", and Contains is case-sensitive. A
                    ' name containing both words follows the Report rule, which only switches to
                    ' the default database for LinkedReportAndDataSource.
                    If (DataSourceDefinitionName.Contains("Report")) Then
                        If (ReportLinkType = ReportLinkType.LinkedReportAndDataSource) Then
                            Return FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo
                        Else
                            Return FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo
                        End If
                    ElseIf (DataSourceDefinitionName.Contains("DataSource") AndAlso Not String.Equals(DataSourceDefinitionName, "_FENSALIX_DataSource_OLEDBUpdate", StringComparison.OrdinalIgnoreCase)) Then
                        If (ReportLinkType = ReportLinkType.LinkedReportAndDataSource) OrElse (ReportLinkType = ReportLinkType.LinkedDataSource) Then
                            Return FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo
                        Else
                            Return FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo
                        End If
                    Else
                        Return FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo
                    End If

                Else
                    Return FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo
                End If
            Else
                Return Nothing
            End If
        End If
    End Function

    ''' <summary>
    ''' Precedence is: a DBInfo set on the report, then the LinkedReportDatabase name, then the
    ''' default database. An unknown linked name quietly resolves to the default database instead of
    ''' failing.
    ''' </summary>
    Public Shared Function FindDatabaseConnectInfoDefault(ByVal Report As FENSALIXReportDataSet, ByVal ReturnDefaultIfNotFound As Boolean) As FENSALIXDatabaseConnectInfo

        If (Report.DBInfoDefaultDatabase IsNot Nothing) Then
            'Check to see if the report definition explicitly tells us which DB to use
            Return (Report.DBInfoDefaultDatabase)
        ElseIf (Len(Report.ReportRow.LinkedReportDatabase) > 0) Then
            'If the reportparams specify a database to use return it
            Dim DBInfo As FENSALIXDatabaseConnectInfo

            DBInfo = FindDatabaseConnectInfo(Report.ReportRow.LinkedReportDatabase)

            If (DBInfo IsNot Nothing) Then
                Return (DBInfo)
            Else
                Return FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo
            End If
        Else
            Return FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo
        End If
    End Function

    ''' <summary>
    ''' A report without a data source definition always gets the default database, whatever
    ''' ReturnDefaultIfNotFound says.
    ''' </summary>
    Public Shared Function FindDatabaseConnectInfoDatasource(ByVal Report As FENSALIXReportDataSet, ByVal ReturnDefaultIfNotFound As Boolean) As FENSALIXDatabaseConnectInfo

        'Determine the DBInfo from the datasource definition
        Dim DataSourceDefinition As FENSALIXDataSourceDataSet = Report.FindDataSourceDefinition()

        If (DataSourceDefinition IsNot Nothing) Then
            Return FindDatabaseConnectInfo(DataSourceDefinition, ReturnDefaultIfNotFound)
        Else
            Return FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo
        End If
    End Function


    Public Shared Function FindDatabaseConnectInfo(ByVal LogicalDatabaseName As String) As FENSALIXDatabaseConnectInfo
        Return FindDatabaseConnectInfo(LogicalDatabaseName, False)
    End Function

    ''' <summary>
    ''' The default database is matched first without taking the lock, so it wins over a list entry
    ''' with the same logical name. If the list holds duplicates, the earliest added entry is
    ''' returned.
    ''' </summary>
    Friend Shared Function FindDatabaseConnectInfo(ByVal LogicalDatabaseName As String, ByVal AlwaysAllowReturnDisabledDBInfo As Boolean) As FENSALIXDatabaseConnectInfo
        CheckInitialised()

        If (FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo IsNot Nothing) AndAlso (String.Equals(FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo.LogicalDatabaseName, LogicalDatabaseName, StringComparison.OrdinalIgnoreCase)) Then
            Return FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo
        Else
            SyncLock m_lstDBInfoLock
                For Each DatabaseInfo As FENSALIXDatabaseConnectInfo In DatabaseConnectInfoList
                    If (String.Equals(DatabaseInfo.LogicalDatabaseName, LogicalDatabaseName, StringComparison.OrdinalIgnoreCase)) Then
                        Return DatabaseInfo
                    End If
                Next
            End SyncLock

            'We may be trying to find a DBInfo for a disabled DBInfo such as Snapshots
            If (String.Equals(LogicalDatabaseName, "FENSALIXFramework", StringComparison.OrdinalIgnoreCase)) Then
                Return FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo
            ElseIf (AlwaysAllowReturnDisabledDBInfo) Then
                Return FindDisabledDatabaseConnectInfo(LogicalDatabaseName)
            Else
                Return Nothing
            End If
        End If
    End Function

    Private Shared Function FindDisabledDatabaseConnectInfo(ByVal LogicalDatabaseName As String) As FENSALIXDatabaseConnectInfo
        CheckInitialised()

        SyncLock m_lstDBInfoLock
            For Each DatabaseInfo As FENSALIXDatabaseConnectInfo In DisabledDatabaseConnectInfoList
                If (String.Equals(DatabaseInfo.LogicalDatabaseName, LogicalDatabaseName, StringComparison.OrdinalIgnoreCase)) Then
                    Return DatabaseInfo
                End If
            Next
        End SyncLock

        Return Nothing
    End Function

    ''' <summary>
    ''' Only the enabled list is searched, and the default database is not given priority. The first
    ''' entry whose physical name matches (ignoring case) wins.
    ''' </summary>
    Public Shared Function FindDatabaseConnectInfoForPhysicalDBName(ByVal PhysicalDatabaseName As String) As FENSALIXDatabaseConnectInfo
        CheckInitialised()

        SyncLock m_lstDBInfoLock
            For Each DatabaseInfo As FENSALIXDatabaseConnectInfo In DatabaseConnectInfoList
                If String.Equals(DatabaseInfo.PhysicalDatabaseName, PhysicalDatabaseName, StringComparison.OrdinalIgnoreCase) Then
                    Return DatabaseInfo
                End If
            Next
        End SyncLock

        Return Nothing
    End Function


    ''' <summary>
    ''' DatabaseIndex is zero-based. An index out of range, or any other exception from the indexer,
    ''' is swallowed and reported as a FENSALIXTechnicalException naming the index.
    ''' </summary>
    Public Shared Function GetDatabaseConnectInfo(ByVal DatabaseIndex As Integer) As FENSALIXDatabaseConnectInfo
        CheckInitialised()

        Dim DBInfo As FENSALIXDatabaseConnectInfo = Nothing
        Try
            DBInfo = DatabaseConnectInfoList(DatabaseIndex)
        Catch ex As Exception
            'appears that we can get an object cast exception if the header is corrupt
        End Try

        If (DBInfo Is Nothing) Then
            Throw New FENSALIXTechnicalException("No database connection info found for DatabaseIndex '" & DatabaseIndex & "'")
        End If

        Return DBInfo
    End Function

    '''<summary>Finds the Offline/Snapshot Database connection info based on the DataSource passed in (this is intended to be used to place the </summary>
    Public Shared Function FindOfflineDatabaseConnectInfo(ByVal DataSource As FENSALIXDataSourceDataSet) As FENSALIXDatabaseConnectInfo
        Return FindOfflineDatabaseConnectInfo(DataSource, False)
    End Function

    Friend Shared Function FindOfflineDatabaseConnectInfo(ByVal DataSource As FENSALIXDataSourceDataSet, ByVal AlwaysAllowReturnDisabledDBInfo As Boolean) As FENSALIXDatabaseConnectInfo
        ' With the new offline code every data source maps to the main system database, and
        ' DataSource is not inspected.
        If (FENSALIXOfflineDataLibrary.GetUseNewOfflineCode()) Then
            Return (FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo)
        Else
            If (DataSource.IsOLEDB) Then
                Return FindOLEDBOfflineDatabaseConnectInfo(DataSource.DataSourceRow, AlwaysAllowReturnDisabledDBInfo)
            Else

                Return FindOfflineDatabaseConnectInfoFromDatabaseName(DataSource.DataSourceDefinitionDatabaseName, AlwaysAllowReturnDisabledDBInfo)

            End If
        End If
    End Function

    Friend Shared Function FindOLEDBOfflineDatabaseConnectInfo(ByVal DataSourceRow As FENSALIX_DataSourceRow, ByVal AlwaysAllowReturnDisabledDBInfo As Boolean) As FENSALIXDatabaseConnectInfo
        FENSALIXCheck.CheckNotNothing(DataSourceRow, "DataSourceRow")
        Return (FindOfflineDatabaseConnectInfoFromDatabaseName(DataSourceRow.DatabaseName, AlwaysAllowReturnDisabledDBInfo))
    End Function

    ''' <summary>
    ''' A blank database name stands for the main database, so its logical name is used as the base
    ''' for the Offline/Snapshots suffixes.
    ''' </summary>
    Private Shared Function FindOfflineDatabaseConnectInfoFromDatabaseName(ByVal DatabaseName As String, ByVal AlwaysAllowReturnDisabledDBInfo As Boolean) As FENSALIXDatabaseConnectInfo
        If (Len(DatabaseName) = 0) Then
            'MessageLog datasource is in the main database

            'Find the Online database for the MAIN database. If this is NOT the MAIN DB as defined above then the LogicalDatabaseName Will be TRIMMED below
            Return FindOfflineDatabaseConnectInfo(FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo.LogicalDatabaseName, AlwaysAllowReturnDisabledDBInfo)
        Else
            Return FindOfflineDatabaseConnectInfo(DatabaseName, AlwaysAllowReturnDisabledDBInfo)
        End If
    End Function

    Public Shared Function FindOfflineDatabaseConnectInfo(ByVal MainOnlineDatabaseName As String) As FENSALIXDatabaseConnectInfo
        Return FindOfflineDatabaseConnectInfo(MainOnlineDatabaseName, False)
    End Function

    ''' <summary>
    ''' Candidates are tried in a fixed order and the first match wins. For "Sales" that is
    ''' "Sales_Offline", then "SalesOffline", then "Sales_Snapshots", then "SalesSnapshots", so an
    ''' Offline database is always preferred over a Snapshots one. Reordering these lookups changes
    ''' which database offline data is read from.
    ''' </summary>
    Friend Shared Function FindOfflineDatabaseConnectInfo(ByVal MainOnlineDatabaseName As String, ByVal AlwaysAllowReturnDisabledDBInfo As Boolean) As FENSALIXDatabaseConnectInfo

        'These tests mitigate an earlier change where we trimmed an extra '_' too many, so the code does not bomb during upgrades
        Dim OfflineDBInfo As FENSALIXDatabaseConnectInfo = FindDatabaseConnectInfo(MainOnlineDatabaseName & "_Offline", AlwaysAllowReturnDisabledDBInfo)
        If (OfflineDBInfo Is Nothing) Then
            OfflineDBInfo = FindDatabaseConnectInfo(MainOnlineDatabaseName & "Offline", AlwaysAllowReturnDisabledDBInfo)
        End If
        If (OfflineDBInfo Is Nothing) Then
            'Find Snapshots database
            OfflineDBInfo = FindDatabaseConnectInfo(MainOnlineDatabaseName & "_Snapshots", AlwaysAllowReturnDisabledDBInfo)
        End If
        If (OfflineDBInfo Is Nothing) Then
            OfflineDBInfo = FindDatabaseConnectInfo(MainOnlineDatabaseName & "Snapshots", AlwaysAllowReturnDisabledDBInfo)
        End If

        ' The shared "FENSALIXOffline" name is only a last resort when the name passed in is the
        ' main system database's logical name. For any other database no match here returns
        ' Nothing.
        If (OfflineDBInfo Is Nothing) AndAlso (String.Equals(MainOnlineDatabaseName, FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo.LogicalDatabaseName, StringComparison.OrdinalIgnoreCase)) Then
            'This is to cater for if we ever have the data in two separate MAIN system databases.
            OfflineDBInfo = FindDatabaseConnectInfo("FENSALIXOffline", AlwaysAllowReturnDisabledDBInfo)
        End If

        Return OfflineDBInfo
    End Function

    ''' <summary>
    ''' These names are settable. The two Find methods below look up whatever value is current when
    ''' they are called.
    ''' </summary>
    Public Shared Property MessageStoreDatabaseConnectInfoName As String = "CCCMessageStore"
    Public Shared Property MasterDatabaseConnectInfoName As String = "master"

    Public Shared Function FindMessageStoreDatabaseConnectInfo() As FENSALIXDatabaseConnectInfo
        Return FindDatabaseConnectInfo(MessageStoreDatabaseConnectInfoName)
    End Function
    Public Shared Function FindMasterDatabaseConnectInfo() As FENSALIXDatabaseConnectInfo
        Return FindDatabaseConnectInfo(MasterDatabaseConnectInfoName)
    End Function

    ''' <summary>
    ''' This is the throwing variant of FindOfflineDatabaseConnectInfo and never returns Nothing.
    ''' Disabled DBInfos are not considered. "#Unknown#" appears in the message when the online
    ''' database cannot be resolved either.
    ''' </summary>
    Public Shared Function GetOfflineDatabaseConnectInfo(ByVal DataSource As FENSALIXDataSourceDataSet) As FENSALIXDatabaseConnectInfo
        Dim OfflineDBInfo As FENSALIXDatabaseConnectInfo
        OfflineDBInfo = FindOfflineDatabaseConnectInfo(DataSource)

        If (OfflineDBInfo Is Nothing) Then
            Dim OnlineLogicalDatabaseName As String = "#Unknown#"
            Dim OnlineDBInfo As FENSALIXDatabaseConnectInfo = FindDatabaseConnectInfo(DataSource, False)

            If (OnlineDBInfo IsNot Nothing) Then
                OnlineLogicalDatabaseName = OnlineDBInfo.LogicalDatabaseName
            End If
            Throw New FENSALIXBusinessException("Unable to find an enabled Offline/Snapshot Database for the Main Database (" & OnlineLogicalDatabaseName & "), please make sure you have an enabled connection defined for the offline database")
        Else
            Return (OfflineDBInfo)
        End If
    End Function

    Public Shared Function FindDatabaseConnectInfo(ByVal ReportTable As FENSALIXReportDataTable, ByVal Report As FENSALIXReportDataSet) As FENSALIXDatabaseConnectInfo

        FENSALIXCheck.CheckNotNothing(ReportTable, "ReportTable")
        FENSALIXCheck.CheckNotNothing(Report, "Report")

        ' Only NotLinked reports resolve through the report itself. Linked reports resolve through
        ' the table with ReturnDefaultIfNotFound set, so they get the default database when
        ' nothing else matches.
        Select Case (Report.ReportLinkType)

            Case ReportLinkType.NotLinked
                'This is the normal case
                Return (Report.FindDataSourceDatabaseConnectInfo(ReportTable))

        End Select

        'ELSE if we are in the FENSALIX report built in WORKBENCH, we still need to find the correct DBINFO - the script commands
        'may have temporarily changed the current dbinfo but the report datasource. So for LinkedDatasource and LinkedReportAndDataSource
        'we need to use the FENSALIXDatabaseConnectInfo.CurrentDBInfo DBInfo which is what the LinkedReport datasource may be using.
        'NOTE: If an Ad Hoc Table is being used, DataTable.DBInfo should be specified and this will be checked instead
        Return FindDatabaseConnectInfo(CType(ReportTable, FENSALIXDataTable), True)
    End Function

    Public Shared Function GetDatabaseConnectInfos() As FENSALIXDatabaseConnectInfo()
        Dim DBInfos As FENSALIXDatabaseConnectInfo()

        SyncLock m_lstDBInfoLock
            DBInfos = DatabaseConnectInfoList.ToArray()
        End SyncLock

        Return DBInfos
    End Function

    ''' <summary>
    ''' Both flags True returns a copy of the whole list. Otherwise system entries come before user
    ''' entries in the result, and both flags False gives an empty array.
    ''' </summary>
    Public Shared Function GetDatabaseConnectInfos(ByVal IncludeSystemDatabases As Boolean, ByVal IncludeUserDatabases As Boolean) As FENSALIXDatabaseConnectInfo()
        Dim DBInfos As FENSALIXDatabaseConnectInfo()

        If (IncludeSystemDatabases) AndAlso (IncludeUserDatabases <> False) Then
            'Both system and user databases need to be included
            SyncLock m_lstDBInfoLock
                DBInfos = DatabaseConnectInfoList.ToArray()
            End SyncLock
        Else
            Dim lstDBInfos As New List(Of FENSALIXDatabaseConnectInfo)
            lstDBInfos.Clear()

            SyncLock m_lstDBInfoLock
            If (IncludeSystemDatabases) Then
                For Each DBInfo As FENSALIXDatabaseConnectInfo In DatabaseConnectInfoList
                    If DBInfo.IsSystem Then
                        lstDBInfos.Add(DBInfo)
                    End If
                Next
            End If

            If (IncludeUserDatabases) Then
                For Each DBInfo As FENSALIXDatabaseConnectInfo In DatabaseConnectInfoList
                    If Not DBInfo.IsSystem Then
                        lstDBInfos.Add(DBInfo)
                    End If
                Next
            End If
            End SyncLock

            DBInfos = lstDBInfos.ToArray()
        End If

        Return (DBInfos)
    End Function

    Public Shared ReadOnly Property Count() As Integer
        Get
            Return DatabaseConnectInfoList.Count
        End Get
    End Property

    ''' <summary>
    ''' An existing entry is updated in place, but IsEnabled is left unchanged and RunChecks is not
    ''' rerun. Only new entries are checked and added. Because the lookup also matches the default
    ''' database and "FENSALIXFramework", those names update the default DBInfo object.
    ''' </summary>
    Public Shared Function AddOrUpdate(ByVal LogicalDatabaseName As String, ByVal ServerName As String, ByVal PhysicalDatabaseName As String, ByVal UseTrustedConnection As Boolean, ByVal LoginName As String, ByVal Password As String, ByVal SupportsTasks As Boolean, ByVal IsEnabled As Boolean) As FENSALIXDatabaseConnectInfo
        ' The flag stays True only while this method runs.
        m_blnIsInitialising = True

        '(UPDATE the database connect info if we already have an entry in the list
        Dim DatabaseConnectInfo As FENSALIXDatabaseConnectInfo = FindDatabaseConnectInfo(LogicalDatabaseName)
        If (DatabaseConnectInfo IsNot Nothing) Then
            DatabaseConnectInfo.ServerName = ServerName
            DatabaseConnectInfo.PhysicalDatabaseName = PhysicalDatabaseName
            DatabaseConnectInfo.UseTrustedConnection = UseTrustedConnection
            DatabaseConnectInfo.LoginName = LoginName
            DatabaseConnectInfo.Password = Password
            DatabaseConnectInfo.SupportsTasks = SupportsTasks
        Else
            DatabaseConnectInfo = New FENSALIXDatabaseConnectInfo(LogicalDatabaseName, ServerName, PhysicalDatabaseName, UseTrustedConnection, LoginName, Password, IsEnabled)
            DatabaseConnectInfo.SupportsTasks = SupportsTasks
            DatabaseConnectInfo.RunChecks()
            SyncLock m_lstDBInfoLock
                DatabaseConnectInfoList.Add(DatabaseConnectInfo)
            End SyncLock
        End If

        m_blnIsInitialising = False

        Return DatabaseConnectInfo
    End Function

    ''' <summary>
    ''' Add does not check for duplicates. A second entry with an existing logical name is shadowed
    ''' by the earlier one in every name lookup.
    ''' </summary>
    Public Shared Sub Add(ByVal DBInfo As FENSALIXDatabaseConnectInfo)
        SyncLock m_lstDBInfoLock
            DatabaseConnectInfoList.Add(DBInfo)
        End SyncLock
    End Sub

    ''' <summary>
    ''' If the logical name already resolves, including to the default database, the passed object
    ''' is not registered.
    ''' </summary>
    Public Shared Sub AddIfNotExists(ByVal DBInfo As FENSALIXDatabaseConnectInfo)
        If (FindDatabaseConnectInfo(DBInfo.LogicalDatabaseName) Is Nothing) Then
            Add(DBInfo)
        End If
    End Sub

    ''' <summary>
    ''' Only disabled DBInfos may go into the disabled list. An enabled one fails the check before
    ''' anything is added.
    ''' </summary>
    Friend Shared Sub AddDisabledIfNotExists(ByVal DBInfo As FENSALIXDatabaseConnectInfo)
        FENSALIXCheck.CheckCondition(Not DBInfo.IsEnabled, "Can only add disabled DBInfos")
        If (FindDisabledDatabaseConnectInfo(DBInfo.LogicalDatabaseName) Is Nothing) Then
            SyncLock m_lstDBInfoLock
                DisabledDatabaseConnectInfoList.Add(DBInfo)
            End SyncLock
        End If
    End Sub

    ''' <summary>
    ''' Only the enabled list is emptied. Disabled entries and the default database remain
    ''' resolvable.
    ''' </summary>
    Public Shared Sub Clear()
        SyncLock m_lstDBInfoLock
            DatabaseConnectInfoList.Clear()
        End SyncLock
    End Sub

    Public Shared Sub Remove(ByVal DBInfo As FENSALIXDatabaseConnectInfo)
        SyncLock m_lstDBInfoLock
            DatabaseConnectInfoList.Remove(DBInfo)
        End SyncLock
    End Sub

    Public Shared Property OriginalServerName As String
    Public Shared Property OriginalMainDBName As String

    ''' <summary>
    ''' Nothing changes unless a server name override is set. The login, password and per-database
    ''' name overrides are ignored without it.
    ''' </summary>
    Public Shared Sub UpdateDBServerOverrideInfo()
        Dim DevelStartupOptions As FENSALIXDevelStartupOptions = FENSALIXDevelStartupOptions.GetInstance()
        If (Len(DevelStartupOptions.DatabaseConnectionsDBServerNameOverride) > 0) Then
            'First, get various DBInfos as required before updating any of them
            Dim MainDBInfo As FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo
            ' The main database's server and physical name are captured before the loop overwrites
            ' them.
            OriginalServerName = MainDBInfo.ServerName
            OriginalMainDBName = MainDBInfo.PhysicalDatabaseName

            ' These DBInfos are looked up before any entry is modified, because the loop
            ' identifies them by reference.
            Dim MessageStoreDBInfo As FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfoList.FindMessageStoreDatabaseConnectInfo()
            Dim OfflineDBInfo As FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfoList.FindOfflineDatabaseConnectInfo(MainDBInfo.LogicalDatabaseName, False)
            Dim MasterDBInfo As FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfoList.FindMasterDatabaseConnectInfo

            'Update all database DBINFO.ServerName and LoginName
            Dim DBInfos As FENSALIXDatabaseConnectInfo() = FENSALIXDatabaseConnectInfoList.GetDatabaseConnectInfos(True, False)
            For Each DBInfo As FENSALIXDatabaseConnectInfo In DBInfos
                DBInfo.ServerName = DevelStartupOptions.DatabaseConnectionsDBServerNameOverride

                If (Len(DevelStartupOptions.DatabaseConnectionsUserNameOverride) > 0) Then
                    DBInfo.LoginName = DevelStartupOptions.DatabaseConnectionsUserNameOverride
                End If

                If (Len(DevelStartupOptions.DatabaseConnectionsPasswordOverride) > 0) Then
                    DBInfo.Password = DevelStartupOptions.DatabaseConnectionsPasswordOverride
                End If

                ' The physical name overrides form an ElseIf chain, so at most one applies per
                ' DBInfo. If one object is both the main and offline database, the main override
                ' wins.
                If (Len(DevelStartupOptions.DBNameMainOverride) > 0) AndAlso (DBInfo Is MainDBInfo) Then
                    DBInfo.PhysicalDatabaseName = DevelStartupOptions.DBNameMainOverride
                ElseIf (Len(DevelStartupOptions.DBNameMessageStoreOverride) > 0) AndAlso (DBInfo Is MessageStoreDBInfo) Then
                    DBInfo.PhysicalDatabaseName = DevelStartupOptions.DBNameMessageStoreOverride
                ElseIf (Len(DevelStartupOptions.DBNameOfflineOverride) > 0) AndAlso (DBInfo Is OfflineDBInfo) Then
                    DBInfo.PhysicalDatabaseName = DevelStartupOptions.DBNameOfflineOverride
                ElseIf (Len(DevelStartupOptions.DBNameMasterOverride) > 0) AndAlso (DBInfo Is MasterDBInfo) Then
                    DBInfo.PhysicalDatabaseName = DevelStartupOptions.DBNameMasterOverride
                End If
            Next
        End If
        DevelStartupOptions = Nothing 'Note: DevelStartupOptions may be a substitute class and cannot be a shared class
    End Sub

    ''' <summary>
    ''' A blank logical name means Connection.DefaultLogicalDatabase from configuration, with
    ''' SupportsTasks True.
    ''' </summary>
    Public Shared Function LoadDatabaseInfoFromConfig() As FENSALIXDatabaseConnectInfo
        Return LoadDatabaseInfoFromConfig("", True)
    End Function

    Public Shared Function LoadDatabaseInfoFromConfig(ByVal LogicalDatabaseName As String, ByVal SupportsTasks As Boolean) As FENSALIXDatabaseConnectInfo
        Return LoadDatabaseInfoFromConfig(LogicalDatabaseName, SupportsTasks, DBConnectionCanWriteAuditTrail.Default)
    End Function

    ''' <summary>
    ''' This requires a logical name or a configured Connection.DefaultLogicalDatabase. If the name
    ''' is already registered, the newly built DBInfo is still returned but is not the registered
    ''' object.
    ''' </summary>
    Public Shared Function LoadDatabaseInfoFromConfig(ByVal LogicalDatabaseName As String, ByVal SupportsTasks As Boolean, ByVal CanWriteAuditTrail As DBConnectionCanWriteAuditTrail) As FENSALIXDatabaseConnectInfo
        Dim DBInfo As FENSALIXDatabaseConnectInfo = GetDatabaseInfoFromConfig(LogicalDatabaseName, SupportsTasks, CanWriteAuditTrail)

        DBInfo.RunChecks()
        AddIfNotExists(DBInfo)

        Return (DBInfo)
    End Function

    ''' <summary>
    ''' For a logical name such as "Sales" the keys read are "Connection.Sales.Server", ".Database",
    ''' ".TrustedConnection", ".login", ".password" and ".ProviderName". Nothing is returned when no
    ''' name is given and no default is configured.
    ''' </summary>
    Public Shared Function GetDatabaseInfoFromConfig(ByVal LogicalDatabaseName As String, ByVal SupportsTasks As Boolean, ByVal CanWriteAuditTrail As DBConnectionCanWriteAuditTrail) As FENSALIXDatabaseConnectInfo
        If (Len(LogicalDatabaseName) = 0) Then
            LogicalDatabaseName = FENSALIXConfigLibrary.GetValue("Connection.DefaultLogicalDatabase")
        End If

        ' "master" is matched ignoring case and is never read from its own Connection keys. It is
        ' built by the branch below.
        If (Len(LogicalDatabaseName) > 0) AndAlso Not (String.Equals(LogicalDatabaseName, "master", StringComparison.OrdinalIgnoreCase)) Then
            'OK get the config values for a normal DB and use those
            Dim DBInfo As New FENSALIXDatabaseConnectInfo

            DBInfo.LogicalDatabaseName = LogicalDatabaseName
            DBInfo.ServerName = FENSALIXConfigLibrary.GetValue(String.Format("Connection.{0}.Server", LogicalDatabaseName))
            DBInfo.PhysicalDatabaseName = FENSALIXConfigLibrary.GetValue(String.Format("Connection.{0}.Database", LogicalDatabaseName))
            If (Len(DBInfo.PhysicalDatabaseName) = 0) Then
                'PhysicalDatabaseName is not specified in the config file in which case the DB name is the same as the logical DB name
                DBInfo.PhysicalDatabaseName = DBInfo.LogicalDatabaseName
            End If
            Dim UseTrustedConnection As String = FENSALIXConfigLibrary.GetValue(String.Format("Connection.{0}.TrustedConnection", LogicalDatabaseName))
            ' A blank TrustedConnection value leaves the DBInfo's own default in place instead of
            ' converting an empty string.
            If (Len(UseTrustedConnection) > 0) Then
                DBInfo.UseTrustedConnection = FENSALIXDataTypeConverter.Convert(Of Boolean)(UseTrustedConnection)
            End If
            DBInfo.LoginName = FENSALIXConfigLibrary.GetValue(String.Format("Connection.{0}.login", LogicalDatabaseName))
            DBInfo.Password = FENSALIXConfigLibrary.GetValue(String.Format("Connection.{0}.password", LogicalDatabaseName))
            DBInfo.SupportsTasks = SupportsTasks

            DBInfo.CanWriteAuditTrail = CanWriteAuditTrail

            Dim ProviderName As String = FENSALIXConfigLibrary.GetValue(String.Format("Connection.{0}.ProviderName", LogicalDatabaseName), False)
            ' A blank or all-space ProviderName leaves the DBInfo's own provider unchanged.
            If Not FENSALIXBlankLibrary.IsBlankIgnoreSpaces(ProviderName) Then
                DBInfo.ProviderName = ProviderName
            End If

            ' Server is the only required key. A missing Server fails loading, while a missing
            ' Database falls back to the logical name.
            If (Len(DBInfo.ServerName) = 0) Then
                Throw New FENSALIXTechnicalException("Database connection info could not be loaded from the .config file for the database '" & LogicalDatabaseName & "'.")
            Else
                Return (DBInfo)
            End If

        ElseIf (String.Equals(LogicalDatabaseName, "master", StringComparison.OrdinalIgnoreCase)) Then
            'Get the MASTER database info using the DEFAULT DB server name but using the MASTER physical db name
            Dim DBInfo As New FENSALIXDatabaseConnectInfo

            DBInfo.LogicalDatabaseName = LogicalDatabaseName
            ' master shares the default logical database's server. It falls back to "(local)" when
            ' that server is not configured.
            DBInfo.ServerName = FENSALIXConfigLibrary.GetValue(String.Format("Connection.{0}.Server", FENSALIXConfigLibrary.GetValue("Connection.DefaultLogicalDatabase")))
            DBInfo.PhysicalDatabaseName = LogicalDatabaseName
            If (Len(DBInfo.PhysicalDatabaseName) = 0) Then
                'PhysicalDatabaseName is not specified in the config file in which case the DB name is the same as the logical DB name
                DBInfo.PhysicalDatabaseName = DBInfo.LogicalDatabaseName
            End If
            Dim UseTrustedConnection As String = "False"
            If (Len(UseTrustedConnection) > 0) Then
                DBInfo.UseTrustedConnection = FENSALIXDataTypeConverter.Convert(Of Boolean)(UseTrustedConnection)
            End If
            DBInfo.LoginName = "sa"
            DBInfo.Password = "<master-password>"
            DBInfo.SupportsTasks = SupportsTasks

            DBInfo.CanWriteAuditTrail = CanWriteAuditTrail

            If (Len(DBInfo.ServerName) = 0) Then
                DBInfo.ServerName = "(local)"
            End If

            Return (DBInfo)
        Else
            Return Nothing
        End If
    End Function

End Class
