' Holds the metadata of one data source as a typed DataSet: a data source row, its column rows and
' its link rows, in three tables whose names start with "_CCC_". Most members read the single data
' source row through DataSourceRow, which is Nothing unless exactly one row is loaded. Several
' results are computed on first use and cached in fields that later calls reuse: IsCAF, the
' equivalent data sources, the SQL formatter, the OLE DB connect info and the physical table name.
' Shared helpers build lookups and link lists around a data source by asking CCCMetaData for
' related data sources, and the column lookups resolve plain, qualified or link-prefixed names.
' For OLE DB data sources (Access or Excel files) the class copies the file's rows into a database
' table in a fixed order: check the file and its status, drop and recreate the table, then insert
' each row with parameters.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Implementing ICCCAvailableColumnList lets this data set be passed wherever a column list is
''' expected. DataSourceDefinition returns the instance itself, so code that goes through the
''' interface ends up reading this same data set.
''' </summary>
Public Class CCCDataSourceDataSet
    Inherits CCCDataSet
    Implements ICCCAvailableColumnList

    ''' <summary>
    ''' Set only in InitClass. Every table accessor joins it to a fixed suffix, so DataSource,
    ''' Columns and Links find their tables only after InitClass has run.
    ''' </summary>
    Private _Prefix As String

    Public Sub New()
        MyBase.New()
        ' Sets only the DataSet name. The tables themselves are created in InitClass.
        DataSetName = "CCCDataSourceDataSet"
    End Sub

    ''' <summary>
    ''' Creates the three tables through the factory, passing Me, and names them "_CCC_DataSource",
    ''' "_CCC_DataSource_Column" and "_CCC_DataSource_Link". It sets IgnoreMetaData on each and adds
    ''' it to the set. The relation is added last because it reaches the tables through the
    ''' DataSource and Columns accessors, and those look tables up by name.
    ''' </summary>
    Protected Overrides Sub InitClass()
        _Prefix = "_CCC_"

        Dim dsSourceTable As CCC_DataSourceDataTable = CCCObjectFactory.CreateObject(Of CCC_DataSourceDataTable)(Me)
        dsSourceTable.TableName = _Prefix & "DataSource"
        dsSourceTable.IgnoreMetaData = True
        EnsureTableIsAdded(dsSourceTable)

        Dim dsSourceColumn As CCC_DataSource_ColumnDataTable = CCCObjectFactory.CreateObject(Of CCC_DataSource_ColumnDataTable)(Me)
        dsSourceColumn.TableName = _Prefix & "DataSource_Column"
        dsSourceColumn.IgnoreMetaData = True
        EnsureTableIsAdded(dsSourceColumn)

        Dim dsSourceLink As CCC_DataSource_LinkDataTable = CCCObjectFactory.CreateObject(Of CCC_DataSource_LinkDataTable)(Me)
        dsSourceLink.TableName = _Prefix & "DataSource_Link"
        dsSourceLink.IgnoreMetaData = True
        EnsureTableIsAdded(dsSourceLink)

        ' Relates DataSource.DataSourceID to Columns.DataSourceID, so each column row belongs to a
        ' data source row.
        EnsureRelationIsAdded(DataSource.DataSourceIDColumn, Columns.DataSourceIDColumn, "")
    End Sub

    ''' <summary>
    ''' Looks the table up by its prefixed name and casts it. The name must match the one given in
    ''' InitClass, or the cast receives Nothing.
    ''' </summary>
    Public ReadOnly Property DataSource() As CCC_DataSourceDataTable
        Get
            Return CType(Tables(_Prefix & "DataSource"), CCC_DataSourceDataTable)
        End Get
    End Property

    ''' <summary>
    ''' The three obsolete properties below only forward to DataSource, Columns and Links. They keep
    ''' callers of the old prefixed names working.
    ''' </summary>
    <Obsolete("Please use new DataSource property")>
    Public ReadOnly Property _CCC_DataSource() As CCC_DataSourceDataTable
        Get
            Return DataSource
        End Get
    End Property
    Public ReadOnly Property Columns() As CCC_DataSource_ColumnDataTable
        Get
            Return CType(Tables(_Prefix & "DataSource_Column"), CCC_DataSource_ColumnDataTable)
        End Get
    End Property
    <Obsolete("Please use new Columns property")>
    Public ReadOnly Property _CCC_DataSource_Column() As CCC_DataSource_ColumnDataTable
        Get
            Return Columns
        End Get
    End Property
    Public ReadOnly Property Links() As CCC_DataSource_LinkDataTable
        Get
            Return CType(Tables(_Prefix & "DataSource_Link"), CCC_DataSource_LinkDataTable)
        End Get
    End Property
    <Obsolete("Please use new Links property")>
    Public ReadOnly Property _CCC_DataSource_Link() As CCC_DataSource_LinkDataTable
        Get
            Return Links
        End Get
    End Property

    ''' <summary>
    ''' A row counts as CAF only when IsFixed has a value and is True, and DataSourceName starts
    ''' with "_CCC_", ignoring case. For example, IsFixed True with "_ccc_Users" gives True, while
    ''' IsFixed True with "Users" gives False. A Nothing row or a Nothing IsFixed gives False.
    ''' </summary>
    Public Shared Function IsDataSourceRowForACAFDataSource(row As CCC_DataSourceRow) As Boolean
        If row Is Nothing OrElse row.IsFixed Is Nothing Then
            Return False
        Else
            Return (row.IsFixed.Value AndAlso Len(row.DataSourceName) > 0 AndAlso row.DataSourceName.StartsWith("_CCC_", StringComparison.OrdinalIgnoreCase))
        End If
    End Function

    ''' <summary>
    ''' Nothing means the CAF result has not been worked out yet. Copy carries this value into the
    ''' copy, and subclasses or friend code can preset it to skip the check.
    ''' </summary>
    Protected Friend m_blnIsCAF As Boolean? = Nothing
    ''' <summary>
    ''' Caches its result only once a single data source row with a non-null IsFixed exists. Before
    ''' that it returns False without caching, so a call made after the data loads still evaluates
    ''' the row.
    ''' </summary>
    Public Overridable ReadOnly Property IsCAF() As Boolean
        Get
            If m_blnIsCAF Is Nothing Then
                If DataSourceRow Is Nothing OrElse DataSourceRow.IsFixed Is Nothing Then
                    Return False
                Else
                    m_blnIsCAF = IsDataSourceRowForACAFDataSource(DataSourceRow)
                End If
            End If

            Return m_blnIsCAF.Value
        End Get
    End Property

    ''' <summary>
    ''' Names the database the definition was read from. GetDBInfoQueryWillBeExecutedUsing looks it
    ''' up first, and Copy passes it on to the copy.
    ''' </summary>
    Private _DataSourceDefinitionDatabaseName As String
    Public Property DataSourceDefinitionDatabaseName() As String
        Get
            Return _DataSourceDefinitionDatabaseName
        End Get
        Set(value As String)
            _DataSourceDefinitionDatabaseName = value
        End Set
    End Property

    ''' <summary>
    ''' Returns a row only when the table holds exactly one row; for zero rows or for two or more it
    ''' returns Nothing. Many members below use DataSourceRow without a null check, so they need
    ''' RunChecks' condition to hold.
    ''' </summary>
    Public ReadOnly Property DataSourceRow() As CCC_DataSourceRow
        Get
            If DataSource.Count = 1 Then
                Return DataSource(0)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Passes DataSourceName to CCCMetaData.GetTableObjectName to get the table object name.
    ''' </summary>
    Public Overridable Function GetDataTableName() As String
        Return CCCMetaData.GetTableObjectName(DataSourceRow.DataSourceName)
    End Function

    ''' <summary>
    ''' OLE DB data sources are named by their Caption; every other data source uses DataSourceName.
    ''' </summary>
    Public Overridable Function GetDBObjectName() As String
        Dim strTableName As String = ""

        If IsOLEDB Then
            strTableName = DataSourceRow.Caption
        Else
            strTableName = DataSourceRow.DataSourceName
        End If

        Return strTableName
    End Function

    ''' <summary>
    ''' When SnapshotDBObjectName is empty, the name is DataSourceName followed by
    ''' CCCOfflineDataLibrary.OfflineTableSuffix; otherwise the stored snapshot name is used
    ''' unchanged.
    ''' </summary>
    Public Overridable Function GetOfflineDBObjectName() As String
        Dim strTableName As String = ""
        If Len(DataSourceRow.SnapshotDBObjectName) = 0 Then
            strTableName = DataSourceRow.DataSourceName & CCCOfflineDataLibrary.OfflineTableSuffix
        Else
            strTableName = DataSourceRow.SnapshotDBObjectName
        End If

        Return strTableName
    End Function

    ''' <summary>
    ''' Appends "_TempNew" to the offline name. For example, a stored snapshot name "Sales_Snap"
    ''' becomes "Sales_Snap_TempNew".
    ''' </summary>
    Public Overridable Function GetOfflineDBObjectName_TempName() As String
        Return GetOfflineDBObjectName() & "_TempNew"
    End Function

    ''' <summary>
    ''' Looks up connect info by DataSourceDefinitionDatabaseName and falls back to the main system
    ''' database when none is found. The result is then passed through GetAPIDBInfoWithDBSuffix with
    ''' UserProps; that step is skipped only when both lookups return Nothing.
    ''' </summary>
    Public Overridable Function GetDBInfoQueryWillBeExecutedUsing() As CCCDatabaseConnectInfo
        Dim rtnDBInfo As CCCDatabaseConnectInfo = CCCDatabaseConnectInfoList.FindDatabaseConnectInfo(DataSourceDefinitionDatabaseName)
        If rtnDBInfo Is Nothing Then
            rtnDBInfo = CCCDatabaseConnectInfo.MainSystemDatabaseDBInfo
        End If

        If rtnDBInfo IsNot Nothing Then
            rtnDBInfo = CCCDatabaseConnectInfo.GetAPIDBInfoWithDBSuffix(rtnDBInfo, UserProps)
        End If

        Return rtnDBInfo
    End Function

    ''' <summary>
    ''' Finds the Database Connect Info this data source will obtain its data from.
    ''' If NULL is returned then presumably the Main System Database will be used.
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Function GetDBInfoDataWillComeFrom() As CCCDatabaseConnectInfo
        ' The branches are tried in order. OLE DB data sources and rows with an empty DatabaseName
        ' are resolved from the data source row itself. A DatabaseName of "*" selects the default
        ' database, and any other name is looked up by that name.
        Dim rtnDBInfo As CCCDatabaseConnectInfo = Nothing
        If DataSourceDefinition.IsOLEDB Then
            rtnDBInfo = CCCDatabaseConnectInfoList.FindDatabaseConnectInfo(DataSourceDefinition.DataSourceRow, False)
        ElseIf Len(DataSourceDefinition.DataSourceRow.DatabaseName) = 0 Then
            rtnDBInfo = CCCDatabaseConnectInfoList.FindDatabaseConnectInfo(DataSourceDefinition.DataSourceRow, False)
        ElseIf DataSourceDefinition.DataSourceRow.DatabaseName = "*" Then
            rtnDBInfo = CCCDatabaseConnectInfo.DefaultDatabaseDBInfo
        Else
            rtnDBInfo = CCCDatabaseConnectInfoList.FindDatabaseConnectInfo(DataSourceDefinition.DataSourceRow.DatabaseName)
        End If

        ' As in GetDBInfoQueryWillBeExecutedUsing, a found connect info is adjusted for UserProps;
        ' a Nothing result is returned as it is.
        If rtnDBInfo IsNot Nothing Then
            rtnDBInfo = CCCDatabaseConnectInfo.GetAPIDBInfoWithDBSuffix(rtnDBInfo, UserProps)
        End If

        Return rtnDBInfo
    End Function

    ''' <summary>
    ''' Declared Shadows, so it runs only when it is called through a CCCDataSourceDataSet
    ''' reference. It copies the state that lives outside the tables: the definition database name,
    ''' the cached CAF flag and the three HasLoadedData flags. The cached equivalent data sources,
    ''' the SQL formatter, the OLE DB caches and LinkDataSourceWasMadeWith are not set on the copy
    ''' here.
    ''' </summary>
    Public Shadows Function Copy() As CCCDataSourceDataSet
        Dim newDS As CCCDataSourceDataSet = CType(MyBase.Copy, CCCDataSourceDataSet)
        newDS.DataSourceDefinitionDatabaseName = DataSourceDefinitionDatabaseName
        newDS.m_blnIsCAF = m_blnIsCAF
        newDS.DataSource.HasLoadedData = DataSource.HasLoadedData
        newDS.Columns.HasLoadedData = Columns.HasLoadedData
        newDS.Links.HasLoadedData = Links.HasLoadedData

        Return newDS
    End Function

    ''' <summary>
    ''' Filled on the first call to GetEquivalentDataSources. No shown member resets it, so later
    ''' changes to Links or Columns do not change the result for this instance.
    ''' </summary>
    Private m_EquivalentDataSources As List(Of Guid)
    ''' <summary>
    ''' A linked data source counts as equivalent when every key field of the link, as seen from
    ''' this data source, is a primary key column here and also in the linked data source. Each call
    ''' returns a new array built from the cached list.
    ''' </summary>
    Public Function GetEquivalentDataSources() As Guid()
        If m_EquivalentDataSources Is Nothing Then
            Dim lstRtn As New List(Of Guid)

            Dim guMainDataSourceID As Guid = DataSourceRow.DataSourceID.GetValueOrDefault
            For Each rowLink As CCC_DataSource_LinkRow In Links.Select
                Dim lstParentKeyFields() As String

                Dim guLinkedDataSourceID As Guid
                ' Takes the link from this data source's side. When this data source is the
                ' parent, the parent key fields are checked and the child is the linked data
                ' source; otherwise the child key fields are checked and the parent is linked. For
                ' example, ParentKeyFields "ID, Code" on a parent link checks "ID" and "Code"
                ' after trimming.
                If rowLink.ParentDataSourceID = guMainDataSourceID Then
                    lstParentKeyFields = rowLink.GetParentKeyFields
                    guLinkedDataSourceID = rowLink.ChildDataSourceID.GetValueOrDefault
                Else
                    lstParentKeyFields = rowLink.GetChildKeyFields
                    guLinkedDataSourceID = rowLink.ParentDataSourceID.GetValueOrDefault
                End If

                Dim blnDifferentFields As Boolean = False

                ' One key field that is missing here, or is not a primary key, rules the link out.
                ' An empty key field list passes this check.
                For Each strKeyField As String In lstParentKeyFields
                    strKeyField = strKeyField.Trim
                    Dim rowCol As CCC_DataSource_ColumnRow = Columns.FindByDataSourceColumnName(strKeyField)

                    If rowCol Is Nothing OrElse Not rowCol.IsPrimaryKey Then
                        'Link is not a fully linked primary key so can't be identical
                        blnDifferentFields = True
                        Exit For
                    Else
                        'Possible equivalent
                    End If
                Next

                If Not blnDifferentFields Then
                    'Trying again with the linked data source
                    Dim DS As CCCDataSourceDataSet = CCCMetaData.FindDataSource(guLinkedDataSourceID, UserProps, Nothing)
                    If DS Is Nothing Then
                        blnDifferentFields = False
                    Else
                        For Each strKeyField As String In lstParentKeyFields
                            strKeyField = strKeyField.Trim
                            Dim rowCol As CCC_DataSource_ColumnRow = DS.Columns.FindByDataSourceColumnName(strKeyField)

                            If rowCol Is Nothing OrElse Not rowCol.IsPrimaryKey Then
                                'Link is not a fully linked primary key so can't be identical
                                blnDifferentFields = True
                                Exit For
                            Else
                                'Possible equivalent
                            End If
                        Next
                    End If
                End If

                If Not blnDifferentFields Then
                    'The link data source has the same primary key links. This is an equivalent data source
                    lstRtn.Add(guLinkedDataSourceID)
                End If
            Next

            ' Links are read in Links.Select order, so the IDs keep that order. A data source
            ' linked more than once can appear more than once.
            m_EquivalentDataSources = lstRtn
        End If

        Return m_EquivalentDataSources.ToArray
    End Function

    ''' <summary>
    ''' Produces a quoted, comma-separated list that starts with this data source's own ID and is
    ''' followed by each equivalent ID. For example, one equivalent gives "'&lt;own
    ''' id&gt;','&lt;other id&gt;'".
    ''' </summary>
    Public Function GetAllEquivalentDataSourcesIDsCSV() As String
        Dim sb As New System.Text.StringBuilder

        Dim guID As Guid = DataSourceRow.DataSourceID.GetValueOrDefault
        ' A null DataSourceID becomes Guid.Empty through GetValueOrDefault, so the list always has
        ' at least one entry.
        sb.AppendFormat("'{0}'", CCCDataTypeConverter.Convert(Of String)(guID))

        For Each guItemID As Guid In GetEquivalentDataSources()
            sb.Append(",")
            sb.AppendFormat("'{0}'", CCCDataTypeConverter.Convert(Of String)(guItemID))
        Next

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Returns True when the table has no rows. Otherwise it chooses one frequency, first from the
    ''' boolean snapshot flags and then from SnapshotFrequencyID, and decides from that frequency
    ''' and today's date whether a snapshot should run.
    ''' </summary>
    Public Function ShouldSnapshotDataSource() As Boolean
        Dim blnRtn As Boolean = True

        If DataSource.Count > 0 Then
            Dim aryFreq As SnapshotFrequency? = Nothing

            ' The flags are read in the order Daily, Weekly, Monthly, and the first True flag
            ' wins. If all three are False, no frequency is chosen yet.
            With DataSourceRow
                If .DailySnapshot = True Then
                    aryFreq = SnapshotFrequency.Daily
                ElseIf .WeeklySnapshot = True Then
                    aryFreq = SnapshotFrequency.Weekly
                ElseIf .MonthlySnapshot = True Then
                    aryFreq = SnapshotFrequency.Monthly
                Else
                    aryFreq = Nothing
                End If
            End With

            ' SnapshotFrequencyID can only shorten the interval chosen from the flags. Daily
            ' always wins. Weekly replaces Monthly or an unset value. Monthly only fills an unset
            ' value, and any other ID, such as Manual, is used only when no flag was set. For
            ' example, WeeklySnapshot True with ID Monthly stays Weekly.
            If DataSourceRow.SnapshotFrequencyID IsNot Nothing Then
                Select Case DataSourceRow.SnapshotFrequencyID.Value
                    Case SnapshotFrequency.Daily
                        aryFreq = SnapshotFrequency.Daily
                    Case SnapshotFrequency.Weekly
                        If aryFreq IsNot Nothing Then
                            If aryFreq = SnapshotFrequency.Monthly Then
                                aryFreq = SnapshotFrequency.Weekly
                            End If
                        Else
                            aryFreq = SnapshotFrequency.Weekly
                        End If
                    Case SnapshotFrequency.Monthly
                        If aryFreq IsNot Nothing Then
                            'Leave as is
                        Else
                            aryFreq = SnapshotFrequency.Monthly
                        End If
                    Case Else
                        If aryFreq Is Nothing Then
                            aryFreq = DataSourceRow.SnapshotFrequencyID
                        End If
                End Select
            Else
                ' With no SnapshotFrequencyID the result is Daily, whatever the flags said.
                aryFreq = SnapshotFrequency.Daily
            End If

            If aryFreq IsNot Nothing Then
                Dim nowForFreq As Date = CCCDateTimeLibrary.Now

                ' Daily and the overdue cases ask CCCOfflineDataLibrary.GetIsSnapshotOverdue.
                ' Manual never snapshots. Monthly is also due on day 1 of the month, and Weekly on
                ' any Monday.
                Select Case CType(aryFreq, SnapshotFrequency)
                    Case SnapshotFrequency.Daily
                        blnRtn = CCCOfflineDataLibrary.GetIsSnapshotOverdue(Me)
                    Case SnapshotFrequency.Manual
                        blnRtn = False
                    Case SnapshotFrequency.Monthly
                        ' For example, on the 1st the overdue check is skipped and the result is
                        ' True; on the 15th it depends only on GetIsSnapshotOverdue.
                        blnRtn = (nowForFreq.Day = 1) OrElse CCCOfflineDataLibrary.GetIsSnapshotOverdue(Me)
                    Case SnapshotFrequency.Weekly
                        blnRtn = (nowForFreq.DayOfWeek = DayOfWeek.Monday) OrElse CCCOfflineDataLibrary.GetIsSnapshotOverdue(Me)
                    Case Else
                        'The line below should never be activated. It exists in case someone adds something to the snapshot types and does not add it into above
                        Debug.Assert(False)
                        blnRtn = True
                End Select
            Else
                'Default to true
                blnRtn = True
            End If
        End If

        Return blnRtn
    End Function

    ''' <summary>
    ''' These two shared rows come from NewRow and are never added to a table. They exist only to
    ''' supply each column's default value. Once created they are reused by every instance of the
    ''' class.
    ''' </summary>
    Private Shared DefaultDataSourceRow As CCC_DataSourceRow
    Private Shared DefaultDataSourceColumnRow As CCC_DataSource_ColumnRow
    ''' <summary>
    ''' Fills non-nullable columns that are still null in the data source and column rows with their
    ''' defaults. It then makes sure DataSourceObjectType is set and computes the two column counts
    ''' when they are missing. It does nothing when the data source table is empty.
    ''' </summary>
    Public Sub AttemptFillInMissingFieldsForBackwardsCompatibility()
        'Some code assumes that some fields are always filled in
        'Fields usually get filled in automatically when they are read from a database
        'Sometimes (especially in Layout or in Cucumber tests) 
        'Trying to fix missing fields so the code works regardless (if you are using a new field on a older layout XML for example)
        'The row from the metadata table contains the default value for the field
        If DataSource.Count <> 0 Then
            ' Created from whichever instance runs this first. FixMissingDefaultValues maps each
            ' column onto the default row's own table, so other instances can still use it.
            If DefaultDataSourceRow Is Nothing Then
                DefaultDataSourceRow = DataSource.NewRow
            End If
            If DefaultDataSourceColumnRow Is Nothing Then
                DefaultDataSourceColumnRow = Columns.NewRow
            End If

            FixMissingDefaultValues(DataSource, DefaultDataSourceRow)
            FixMissingDefaultValues(Columns, DefaultDataSourceColumnRow)

            ' Runs after the defaults are filled, so it sees rows with their required columns set.
            DataSource.EnsureDataSourceObjectTypeIsFilledIn()

            With DataSourceRow
                ' CountOfColumns counts every selected column row, and CountOfPrimaryKeyColumns
                ' counts those whose IsPrimaryKey is True, with null counted as False. For
                ' example, five columns with two keys give 5 and 2. Values already present are
                ' kept.
                If .CountOfColumns Is Nothing Then
                    .CountOfColumns = Columns.Select.Count
                End If
                If .CountOfPrimaryKeyColumns Is Nothing Then
                    .CountOfPrimaryKeyColumns = Columns.Select.Where(Function(r) r.IsPrimaryKey.GetValueOrDefault).Count
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Fails through CCCCheck unless exactly one data source row exists, which is the condition
    ''' DataSourceRow needs to return a row.
    ''' </summary>
    Public Sub RunChecks()
        CCCCheck.CheckCondition(DataSource.Count = 1, "No _CCCDataSource row exists. (DataSource dataset was not loaded correctly)")
    End Sub

    ''' <summary>
    ''' Deleted rows are skipped because reading their values throws. Only columns that do not allow
    ''' DBNull and hold null are filled; the value comes from the same-named column of the default
    ''' row, found through EnsureColumnIsFromTable.
    ''' </summary>
    Private Shared Sub FixMissingDefaultValues(tbl As DataTable, rowWithDefaults As DataRow)
        For Each row As DataRow In tbl.Rows
            If row.RowState = DataRowState.Deleted Then Continue For
            For Each col As DataColumn In tbl.Columns
                If (Not col.AllowDBNull) AndAlso row.IsNull(col) Then
                    row(col) = rowWithDefaults(CCCDataSetLibrary.EnsureColumnIsFromTable(rowWithDefaults.Table, col))
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Both IDs are looked up through CCCMetaData. If either is missing the answer is False. A data
    ''' source counts as system when IsCAF is True or IsFixed is True, and the result is True only
    ''' when both count.
    ''' </summary>
    Public Shared Function AreBothDataSourcesSystem(DataSource1 As Guid, DataSource2 As Guid, Optional UserProps As CCCUserProps = Nothing) As Boolean
        Dim DS1 As CCCDataSourceDataSet = CCCMetaData.FindDataSource(DataSource1, UserProps, Nothing)
        Dim DS2 As CCCDataSourceDataSet = CCCMetaData.FindDataSource(DataSource2, UserProps, Nothing)

        If DS1 Is Nothing OrElse DS2 Is Nothing Then
            Return False
        Else
            Dim blnDS1IsSystem As Boolean = If(DS1.IsCAF = True, True, DS1.DataSourceRow.IsFixed.GetValueOrDefault())
            Dim blnDS2IsSystem As Boolean = If(DS2.IsCAF = True, True, DS2.DataSourceRow.IsFixed.GetValueOrDefault())

            Return If(blnDS1IsSystem, blnDS2IsSystem, False)
        End If
    End Function

    '''<summary>Returns TRUE if this data source can be used with TenantID=0 data.
    '''Basically "DataSetSupportTenantID" = False</summary>
    Public Overridable Function DoesDataSourceSupportTenantID0() As Boolean
        ' Starts from IsSimpleLookup. The result becomes True when AllowedTenantDataStorageType is
        ' null, AllTypes or 0. For example, a row with IsSimpleLookup False and no storage type
        ' returns True.
        Dim blnRtn As Boolean = DataSourceRow.IsSimpleLookup.GetValueOrDefault()
        If DataSourceRow.AllowedTenantDataStorageType Is Nothing OrElse DataSourceRow.AllowedTenantDataStorageType.Value = AllowedTenantDataStorageType.AllTypes OrElse DataSourceRow.AllowedTenantDataStorageType.Value = 0 Then
            blnRtn = True
        End If

        Return blnRtn
    End Function

    ''' <summary>
    ''' Returns the column only when it is a data source column row; any other ICCCAvailableColumn
    ''' gives Nothing.
    ''' </summary>
    Public Shared Function FindDataSourceColumn(Col As ICCCAvailableColumn) As CCC_DataSource_ColumnRow
        Return TryCast(Col, CCC_DataSource_ColumnRow)
    End Function

    ''' <summary>
    ''' An empty name gives Nothing, and a link-prefixed name is resolved in the linked data source.
    ''' Any other name is stripped of square brackets and looked up in Columns.
    ''' </summary>
    Public Overridable Function FindByColumnName(ColumnName As String) As ICCCAvailableColumn Implements ICCCAvailableColumnList.FindByColumnName
        If Len(ColumnName) = 0 Then
            Return Nothing
        ElseIf CCCbaseAvailableColumnsDataSet.IsColumnLinkedDataSourceColumn(ColumnName) Then
            'This column is actually a column link field so just go and load from the linked data source
            Return GetColumnLinkDataSourceColumn(ColumnName)
        Else
            Dim strColumn As String = Nothing
            ' A dotted name must have exactly two parts, and the first must match DataSourceName
            ' or Caption, ignoring case. For example, "[Orders].[Amount]" on data source "Orders"
            ' looks up "Amount", while "X.Orders.Amount" returns Nothing.
            If ColumnName.Contains(".") Then
                Dim strColumns() As String = ColumnName.Split("."c)

                Dim strPossibleDSName As String = CCCStringLibrary.EnsureStringIsNotEnclosed(strColumns(0), "[", "]")
                If strColumns.Count = 2 AndAlso String.Equals(strPossibleDSName, DataSourceRow.DataSourceName, StringComparison.OrdinalIgnoreCase) _
                Then
                    strColumn = CCCStringLibrary.EnsureStringIsNotEnclosed(strColumns(1), "[", "]")
                ElseIf strColumns.Count = 2 AndAlso String.Equals(strPossibleDSName, DataSourceRow.Caption, StringComparison.OrdinalIgnoreCase) _
                Then
                    strColumn = CCCStringLibrary.EnsureStringIsNotEnclosed(strColumns(1), "[", "]")
                End If
            Else
                strColumn = CCCStringLibrary.EnsureStringIsNotEnclosed(ColumnName, "[", "]")
            End If

            ' strColumn is still Nothing when a dotted name did not match, and that gives Nothing.
            If Len(strColumn) > 0 Then
                Return Columns.FindByDataSourceColumnName(strColumn)
            Else
                Return Nothing
            End If
        End If
    End Function

    ''' <summary>
    ''' Looks the ID up directly in the column table; this part of the interface does not resolve
    ''' link columns.
    ''' </summary>
    Public Overridable Function FindByDataSourceColumnID(DataSourceColumnID As Guid) As ICCCAvailableColumn Implements ICCCAvailableColumnList.FindByDataSourceColumnID
        Return Columns.FindByDataSourceColumnID(DataSourceColumnID)
    End Function

    ''' <summary>
    ''' Returns the columns in SelectOrdered order, cast to the interface type.
    ''' </summary>
    Public Overridable Function GetAllColumns() As System.Collections.Generic.IEnumerable(Of ICCCAvailableColumn) Implements ICCCAvailableColumnList.GetAllColumns
        Return Columns.SelectOrdered.Cast(Of ICCCAvailableColumn)()
    End Function

    ''' <summary>
    ''' Passes the ordered columns to the shared builder below.
    ''' </summary>
    Public Overridable Function GetColumnsAsTable(IncludeHiddenColumns As Boolean, OriginalView As CCCDataViewDataSet) As CCC_DataView_ColumnDataTable Implements ICCCAvailableColumnList.GetColumnsAsTable
        Return GetAvailableColumnsFromDataSource(Columns.SelectOrdered,
                                                 IncludeHiddenColumns, OriginalView)
    End Function

    ''' <summary>
    ''' Builds a fresh data view column table with one row per data source column that passes the
    ''' filter. When IncludeHiddenColumns is False, CCCDataViewDataSet.IsValidAvailableColumn
    ''' decides which columns are kept, using OriginalView. BeginLoadData and EndLoadData enclose
    ''' the bulk add.
    ''' </summary>
    Public Shared Function GetAvailableColumnsFromDataSource(DataSourceColumns As IEnumerable(Of CCC_DataSource_ColumnRow),
                                                             IncludeHiddenColumns As Boolean,
                                                             OriginalView As CCCDataViewDataSet) As CCC_DataView_ColumnDataTable
        CCCCheck.CheckNotNothing(DataSourceColumns, "DataSourceColumns")

        Dim dtColumns As CCC_DataView_ColumnDataTable = CCCObjectFactory.CreateObject(Of CCC_DataView_ColumnDataTable)()

        dtColumns.BeginLoadData()

        For Each rowCol As CCC_DataSource_ColumnRow In DataSourceColumns
            If IncludeHiddenColumns OrElse CCCDataViewDataSet.IsValidAvailableColumn(rowCol, OriginalView) Then
                Dim rowNewView As CCC_DataView_ColumnRow = dtColumns.NewRow(rowCol)
                dtColumns.AddRow(rowNewView)
            End If
        Next

        dtColumns.EndLoadData()

        Return dtColumns

    End Function

    ''' <summary>
    ''' For a real data source, the link named by a link-prefixed ColumnNameOptional replaces the
    ''' link that was passed in. No link means the data source itself is returned; otherwise the
    ''' linked data source is returned. Any other column list is turned into a fake data source with
    ''' hidden columns left out.
    ''' </summary>
    Public Shared Function GetSelectedDataSource(AvailableColumns As ICCCAvailableColumnList, SelectedLinkRowOptional As CCC_DataSource_LinkRow, ColumnNameOptional As String) As CCCDataSourceDataSet
        If TypeOf AvailableColumns Is CCCDataSourceDataSet Then
            Dim convertedAvailableColumns As CCCDataSourceDataSet = TryCast(AvailableColumns, CCCDataSourceDataSet)
            If Len(ColumnNameOptional) > 0 AndAlso CCCbaseAvailableColumnsDataSet.IsColumnLinkedDataSourceColumn(ColumnNameOptional) Then
                SelectedLinkRowOptional = convertedAvailableColumns.GetColumnLinkDataSourceLink(ColumnNameOptional)
            End If

            If SelectedLinkRowOptional Is Nothing Then
                Return convertedAvailableColumns
            Else
                Return GetLinkedDataSource(convertedAvailableColumns, SelectedLinkRowOptional)
            End If
        Else
            Return GetFakeDataSourceFromAvailableColumns(AvailableColumns, False, Nothing)
        End If
    End Function

    ''' <summary>
    ''' Wraps any column list in a data source named "Available Columns", or "Report Columns" for a
    ''' report data set, so code that expects a data source can use it.
    ''' </summary>
    Public Shared Function GetFakeDataSourceFromAvailableColumns(AvailableColumns As ICCCAvailableColumnList, IncludeHiddenColumns As Boolean, OriginalView As CCCDataViewDataSet) As CCCDataSourceDataSet
        CCCCheck.CheckNotNothing(AvailableColumns, "AvailableColumns")
        Dim strDataSourceName As String = "Available Columns"
        If TypeOf AvailableColumns Is CCCReportDataSet Then
            strDataSourceName = "Report Columns"
        Else
            'Data Source-Based
        End If

        Dim ds As CCCDataSourceDataSet = CCCObjectFactory.CreateObject(Of CCCDataSourceDataSet)()
        ds.DataSource.Add_CCC_DataSourceRow(strDataSourceName)

        Dim dtColumns As CCC_DataSource_ColumnDataTable = ds.Columns
        dtColumns.BeginLoadData()

        For Each colAvailCol As ICCCAvailableColumn In AvailableColumns.GetAllColumns()
            If IncludeHiddenColumns OrElse CCCDataViewDataSet.IsValidAvailableColumn(colAvailCol, OriginalView) Then
                Dim rowNewView As CCC_DataSource_ColumnRow = dtColumns.NewRow(colAvailCol)
                dtColumns.AddRow(rowNewView)
            End If
        Next

        dtColumns.EndLoadData()

        ' The loaded flags are set and AcceptChanges is called, so the fake set reads as loaded
        ' and unmodified and has no pending added rows.
        ds.DataSource.HasLoadedData = True
        ds.Columns.HasLoadedData = True
        ds.Links.HasLoadedData = True

        ds.AcceptChanges()
        ds.EndLoadData()

        Return ds
    End Function

    ''' <summary>
    ''' A Nothing link, or a link whose DataSourceLinkID is Guid.Empty (the blank row made by
    ''' GetDataSourceLinks_AddBasic), means the main data source.
    ''' </summary>
    Public Shared Function GetLinkedDataSource(MainDataSource As CCCDataSourceDataSet, Link As CCC_DataSource_LinkRow) As CCCDataSourceDataSet
        If Link Is Nothing OrElse Link.DataSourceLinkID.GetValueOrDefault = Guid.Empty Then
            Return MainDataSource
        Else
            Return Link.GetLinkedDataSource(MainDataSource)
        End If
    End Function

    Private _LinkDataSourceWasMadeWith As CCC_DataSource_LinkRow
    Public Property LinkDataSourceWasMadeWith As CCC_DataSource_LinkRow
        Get
            Return _LinkDataSourceWasMadeWith
        End Get
        Set(value As CCC_DataSource_LinkRow)
            _LinkDataSourceWasMadeWith = value
        End Set
    End Property

    Public ReadOnly Property DataSourceDefinition As CCCDataSourceDataSet Implements ICCCAvailableColumnList.DataSourceDefinition
        Get
            Return Me
        End Get
    End Property

    Public ReadOnly Property IncludeSortOrderWhenColumnIsNotVisible As Boolean Implements ICCCAvailableColumnList.IncludeSortOrderWhenColumnIsNotVisible
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' When the alias matches the link's ParentDataSourceLinkName exactly (case-sensitive), the
    ''' parent is loaded; otherwise the child is. When no link has that alias name, the alias is
    ''' looked up as a data source name.
    ''' </summary>
    Public Overridable Function GetColumnLinkDataSource(ColumnName As String) As CCCDataSourceDataSet
        Dim rowDSLink As CCC_DataSource_LinkRow = GetColumnLinkDataSourceLink(ColumnName)
        Dim strLinkAlias As String = CCCbaseAvailableColumnsDataSet.GetColumnLinkAlias(ColumnName)
        If rowDSLink IsNot Nothing Then
            Dim guLinkedDataSource As Guid
            If String.Equals(strLinkAlias, rowDSLink.ParentDataSourceLinkName) Then
                guLinkedDataSource = rowDSLink.ParentDataSourceID.GetValueOrDefault
            Else
                guLinkedDataSource = rowDSLink.ChildDataSourceID.GetValueOrDefault
            End If
            Return CCCMetaData.GetDataSource(guLinkedDataSource, UserProps, Nothing)
        Else
            Return CCCMetaData.FindDataSource(strLinkAlias, Nothing, UserProps, Nothing)
        End If
    End Function

    ''' <summary>
    ''' Needs both a data source found for the link and a non-empty column part; otherwise it
    ''' returns Nothing.
    ''' </summary>
    Public Overridable Function GetColumnLinkDataSourceColumn(ColumnName As String) As CCC_DataSource_ColumnRow
        Dim DS As CCCDataSourceDataSet = GetColumnLinkDataSource(ColumnName)
        Dim strDataSourceColumnName As String = CCCbaseAvailableColumnsDataSet.GetColumnLinkColumnName(ColumnName)
        If DS IsNot Nothing AndAlso Len(strDataSourceColumnName) > 0 Then
            Return DS.Columns.FindByDataSourceColumnName(strDataSourceColumnName)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Looks the link up by the alias part of a link-prefixed column name. An empty alias gives
    ''' Nothing.
    ''' </summary>
    Public Overridable Function GetColumnLinkDataSourceLink(ColumnName As String) As CCC_DataSource_LinkRow
        Dim strLinkAliasName As String = CCCbaseAvailableColumnsDataSet.GetColumnLinkAlias(ColumnName)
        If Len(strLinkAliasName) > 0 Then
            Return Links.FindByLinkName(strLinkAliasName)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' The lookup lists data sources by caption under the heading "Data Source" (width 300), sorted
    ''' ascending and keyed by DataSourceID. A Nothing ds gives an empty table that is marked loaded
    ''' and not reloadable.
    ''' </summary>
    Public Shared Function GetDataSourceLookup(ds As CCCDataSourceDataSet, OnlyIncludeChild As Boolean, OnlyIncludeParent As Boolean) As CCCLookup
        Dim dtDataSource As CCC_DataSourceDataTable
        If ds IsNot Nothing Then
            dtDataSource = GetDataSourceByLinks(ds, OnlyIncludeChild, OnlyIncludeParent)
        Else
            dtDataSource = CCCObjectFactory.CreateObject(Of CCC_DataSourceDataTable)()
            dtDataSource.HasLoadedData = True
            dtDataSource.AllowReloadData = False
        End If

        Dim dsView As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(dtDataSource)
        ' EnsureColumnIsSelected returns the view column, so its caption and width can be set
        ' directly.
        Dim rowCol As CCC_DataView_ColumnRow = dsView.Columns.EnsureColumnIsSelected(True, False, dtDataSource.CaptionColumn)
        rowCol.Caption = "Data Source"
        rowCol.ColumnWidth = 300

        dsView.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, dtDataSource.CaptionColumn)
        Return New CCCLookup(dtDataSource, dsView, dtDataSource.DataSourceIDColumn)
    End Function

    ''' <summary>
    ''' Copies the main data source's row into a new row, so the main table is left unchanged.
    ''' </summary>
    Public Shared Sub GetDataSource_AddSelf(DataSources As CCC_DataSourceDataTable, MainDataSource As CCCDataSourceDataSet)
        Dim rowNew As CCC_DataSourceRow = DataSources.NewRow
        CCCDataSetLibrary.CopyRowData(MainDataSource.DataSourceRow, rowNew)
        DataSources.AddRow(rowNew)
    End Sub

    ''' <summary>
    ''' Finds the links where this data source is the child, and adds each parent data source named
    ''' by them. A link is used only when both ChildLinkUsesDBColumns and ParentLinkUsesDBColumns
    ''' have values. A parent whose ID is already in the table is not added again.
    ''' </summary>
    Public Shared Sub GetDataSource_AddParents(DataSources As CCC_DataSourceDataTable, MainDataSource As CCCDataSourceDataSet)
        'Cant add related parents for push data source in same way as push link tables point parent to the same table

        Dim SQL As New EvlaVan.TorbeRel.VallaDor.DataAccess.CCCSQLLanguageFormatterADONET
        ' FormatFilterValue formats the Guid for a DataTable.Select filter, giving an expression
        ' such as "ChildDataSourceID = <formatted id>".
        Dim arlParentLinks() As Data.DataRow = MainDataSource.Links.Select(String.Format("ChildDataSourceID = {0}",
                                                                                      SQL.FormatFilterValue(GetType(Guid), MainDataSource.DataSourceRow.DataSourceID, FilterOperator.OperatorEquals, True)))
        If arlParentLinks.Count > 0 Then
            'Get all related data sources 
            Dim ds As CCC_DataSourceDataTable = CCCMetaData.GetDataSourceList(False, MainDataSource.UserProps)
            For Each linkrow As CCC_DataSource_LinkRow In arlParentLinks
                'Only add parents from links that only uses DB columns for Offline compatibility
                If linkrow.ChildLinkUsesDBColumns.HasValue Then
                    If linkrow.ParentLinkUsesDBColumns.HasValue Then
                        'this should all load parents but we only want related parents so make a dirty filter with the link in the right order

                        Dim DSParent As CCC_DataSourceRow = ds.FindByDataSourceID(linkrow.ParentDataSourceID.GetValueOrDefault)
                        If DSParent IsNot Nothing Then
                            If DataSources.Where(Function(d) d.DataSourceID.GetValueOrDefault = DSParent.DataSourceID.GetValueOrDefault).Count = 0 Then
                                Dim rowAdd As CCC_DataSourceRow = DataSources.NewRow()
                                CCCDataSetLibrary.CopyRowData(DSParent, rowAdd)
                                DataSources.AddRow(rowAdd)
                            End If
                        End If
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Works like GetDataSource_AddParents, but selects links where this data source is the parent
    ''' and adds their child data sources. It skips the same links and IDs already present.
    ''' </summary>
    Public Shared Sub GetDataSource_AddChilds(DataSources As CCC_DataSourceDataTable, MainDataSource As CCCDataSourceDataSet)
        'Get all related data sources 
        Dim SQL As New EvlaVan.TorbeRel.VallaDor.DataAccess.CCCSQLLanguageFormatterADONET
        Dim arlChildLinks() As Data.DataRow = MainDataSource.Links.Select(String.Format("ParentDataSourceID = {0}",
                                                                                      SQL.FormatFilterValue(GetType(Guid), MainDataSource.DataSourceRow.DataSourceID, FilterOperator.OperatorEquals, True)))
        If arlChildLinks.Count > 0 Then
            Dim ds As CCC_DataSourceDataTable = CCCMetaData.GetDataSourceList(False, MainDataSource.UserProps)
            For Each linkrow As CCC_DataSource_LinkRow In arlChildLinks
                'Only add children from links that only uses DB columns for Offline compatibility
                If linkrow.ChildLinkUsesDBColumns.HasValue Then
                    If linkrow.ParentLinkUsesDBColumns.HasValue Then
                        Dim DSChild As CCC_DataSourceRow = ds.FindByDataSourceID(linkrow.ChildDataSourceID.GetValueOrDefault)
                        If DSChild IsNot Nothing Then
                            If DataSources.Where(Function(d) d.DataSourceID.GetValueOrDefault = DSChild.DataSourceID.GetValueOrDefault).Count = 0 Then
                                Dim rowAdd As CCC_DataSourceRow = DataSources.NewRow()
                                CCCDataSetLibrary.CopyRowData(DSChild, rowAdd)
                                DataSources.AddRow(rowAdd)
                            End If
                        End If
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Adds rows in the order self, then children, then parents. Because duplicates are skipped, a
    ''' data source that is both child and parent appears once, as a child.
    ''' </summary>
    Public Shared Function GetDataSourceByLinks(MainDataSource As CCCDataSourceDataSet, OnlyIncludeChild As Boolean, OnlyIncludeParent As Boolean) As CCC_DataSourceDataTable
        Dim dtDataSource As CCC_DataSourceDataTable = CCCObjectFactory.CreateObject(Of CCC_DataSourceDataTable)()
        If MainDataSource IsNot Nothing Then
            GetDataSource_AddSelf(dtDataSource, MainDataSource)

            If OnlyIncludeChild Then
                GetDataSource_AddChilds(dtDataSource, MainDataSource)
            End If

            If OnlyIncludeParent Then
                GetDataSource_AddParents(dtDataSource, MainDataSource)
            End If
        End If

        ' Marks the table as loaded and not reloadable, so it is used as built and not refilled.
        dtDataSource.HasLoadedData = True
        dtDataSource.AllowReloadData = False

        Return dtDataSource
    End Function

    ''' <summary>
    ''' Keyed by DataSourceLinkID and sorted by ParentDataSourceLinkCaption. The Description column
    ''' is added with no total aggregation.
    ''' </summary>
    Public Shared Function GetDataSourceLinksLookup(ds As CCCDataSourceDataSet) As CCCLookup
        Dim dtDataSourceLinks As CCC_DataSource_LinkDataTable
        If ds IsNot Nothing Then
            dtDataSourceLinks = GetDataSourceLinks(ds, False)
        Else
            dtDataSourceLinks = CCCObjectFactory.CreateObject(Of CCC_DataSource_LinkDataTable)()
            dtDataSourceLinks.HasLoadedData = True
            dtDataSourceLinks.AllowReloadData = False
        End If

        Dim dsView As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(dtDataSourceLinks)
        Dim rowCol As CCC_DataView_ColumnRow = dsView.Columns.EnsureColumnIsSelected(True, False, dtDataSourceLinks.ParentDataSourceLinkCaptionColumn)
        rowCol.Caption = "Data Source"
        rowCol.ColumnWidth = 300

        dsView.Columns.EnsureColumnIsSelected(True, False, dtDataSourceLinks.DescriptionColumn).ColumnTotalAggregationTypeID = AggregateFunction.None

        dsView.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, dtDataSourceLinks.ParentDataSourceLinkCaptionColumn)
        Return New CCCLookup(dtDataSourceLinks, dsView, dtDataSourceLinks.DataSourceLinkIDColumn)
    End Function

    ''' <summary>
    ''' Adds a row with Guid.Empty IDs and empty key fields, standing for the main data source
    ''' itself. GetLinkedDataSource treats that empty ID as "no link". The caption and name come
    ''' from the main data source's Caption, or are "Default" when there is none.
    ''' </summary>
    Public Shared Sub GetDataSourceLinks_AddBasic(DataSources As CCC_DataSource_LinkDataTable,
        MainDataSource As CCCDataSourceDataSet)
        Dim rowNew As CCC_DataSource_LinkRow = DataSources.NewRow
        rowNew.DataSourceLinkID = Guid.Empty 'Blank row
        rowNew.ParentDataSourceID = Guid.Empty
        rowNew.ParentKeyFields = ""
        rowNew.ChildDataSourceID = Guid.Empty
        rowNew.ChildKeyFields = ""
        If MainDataSource IsNot Nothing Then
            rowNew.ParentDataSourceLinkCaption = MainDataSource.DataSourceRow.Caption
            rowNew.ParentDataSourceLinkName = MainDataSource.DataSourceRow.Caption
        Else
            rowNew.ParentDataSourceLinkCaption = "Default"
            rowNew.ParentDataSourceLinkName = "Default"
        End If
        rowNew.Description = "Main Data Source"

        DataSources.AddRow(rowNew)
    End Sub

    ''' <summary>
    ''' Returns the blank main-data-source row followed by a copy of every link where the main data
    ''' source is the child. Each copy is described as "Related Data Sources". With a Nothing data
    ''' source, only the blank row with "Default" names is returned.
    ''' </summary>
    Public Shared Function GetDataSourceLinks(MainDataSource As CCCDataSourceDataSet, OnlyIncludePeople As Boolean) As CCC_DataSource_LinkDataTable
        Dim rtnDataTable As CCC_DataSource_LinkDataTable = CCCObjectFactory.CreateObject(Of CCC_DataSource_LinkDataTable)()

        If MainDataSource IsNot Nothing Then
            rtnDataTable.UserProps = MainDataSource.UserProps

            ' With OnlyIncludePeople, the blank row is added only when the main data source itself
            ' is a person.
            If OnlyIncludePeople = False OrElse MainDataSource.DataSourceRow.IsPerson.GetValueOrDefault Then
                GetDataSourceLinks_AddBasic(rtnDataTable, MainDataSource)
            End If

            Dim SQLFormatter As New EvlaVan.TorbeRel.VallaDor.DataAccess.CCCSQLLanguageFormatterADONET
            Dim arlLinks() As Data.DataRow = MainDataSource.Links.Select(String.Format("ChildDataSourceID = {0}",
                                                                                        SQLFormatter.FormatFilterValue(GetType(Guid), MainDataSource.DataSourceRow.DataSourceID, FilterOperator.OperatorEquals, True)))

            If arlLinks.Count > 0 Then
                'Get all related data sources 
                Dim ds As CCC_DataSourceDataTable = CCCMetaData.GetDataSourceList(False, MainDataSource.UserProps)
                For Each linkrowtoAdd As CCC_DataSource_LinkRow In arlLinks
                    Dim rowNew As CCC_DataSource_LinkRow = rtnDataTable.NewRow
                    CCCDataSetLibrary.CopyRowData(linkrowtoAdd, rowNew)
                    rowNew.Description = "Related Data Sources"

                    Dim targetDataSourceRow As CCC_DataSourceRow = ds.FindByDataSourceID(rowNew.ParentDataSourceID.GetValueOrDefault)

                    ' With OnlyIncludePeople, links whose parent cannot be found or is not a
                    ' person are skipped before they are added.
                    If OnlyIncludePeople Then
                        If targetDataSourceRow Is Nothing Then Continue For
                        If Not targetDataSourceRow.IsPerson.GetValueOrDefault Then Continue For
                    End If

                    ' Empty captions and names are filled from CCCMetaData.GetLinkDescription. The
                    ' two calls differ only in the last Boolean argument, so the caption and the
                    ' name can come out different.
                    If Len(rowNew.ParentDataSourceLinkCaption) = 0 Then
                        rowNew.ParentDataSourceLinkCaption = CCCMetaData.GetLinkDescription(linkrowtoAdd.ParentDataSourceID.GetValueOrDefault,
                                                                                            linkrowtoAdd.ChildDataSourceID.GetValueOrDefault,
                                                                                            linkrowtoAdd.ParentKeyFields, linkrowtoAdd.ChildKeyFields, False, True, ds)
                    End If
                    If Len(rowNew.ParentDataSourceLinkName) = 0 Then
                        rowNew.ParentDataSourceLinkName = CCCMetaData.GetLinkDescription(linkrowtoAdd.ParentDataSourceID.GetValueOrDefault,
                                                                                         linkrowtoAdd.ChildDataSourceID.GetValueOrDefault,
                                                                                         linkrowtoAdd.ParentKeyFields, linkrowtoAdd.ChildKeyFields, False, False, ds)
                    End If

                    rtnDataTable.AddRow(rowNew)
                Next
            End If
        Else
            GetDataSourceLinks_AddBasic(rtnDataTable, Nothing)
        End If


        rtnDataTable.HasLoadedData = True
        rtnDataTable.AllowReloadData = False

        Return rtnDataTable
    End Function

    ''' <summary>
    ''' Collects matches in a dictionary keyed by the requested name. When only DB-column links were
    ''' asked for and none matched, it searches again allowing any link. It returns the value of the
    ''' first entry, or Nothing when the dictionary is empty.
    ''' </summary>
    Public Overridable Function FindDataSourceLink(LinkNameOrDataSourceLinkID As String, GivePriorityToReturningParentData As Boolean, OnlyUseDBColumns As Boolean) As CCC_DataSource_LinkRow
        Dim lstLinksFound As New Dictionary(Of String, CCC_DataSource_LinkRow)

        GetChildDataLinksToLoad_AddLink(LinkNameOrDataSourceLinkID, OnlyUseDBColumns, GivePriorityToReturningParentData, lstLinksFound)
        If OnlyUseDBColumns AndAlso lstLinksFound.Count = 0 Then
            GetChildDataLinksToLoad_AddLink(LinkNameOrDataSourceLinkID, False, GivePriorityToReturningParentData, lstLinksFound)
        End If
        Return lstLinksFound.FirstOrDefault().Value
    End Function

    ''' <summary>
    ''' The first pass looks at links on this data source. Each later pass uses the child data
    ''' source of the link at position intIndex in the dictionary. The sub returns as soon as one
    ''' link has been added.
    ''' </summary>
    Protected Overridable Sub GetChildDataLinksToLoad_AddLink(LinkNameOrDataSourceLinkID As String,
            OnlyUseDBColumns As Boolean,
            GivePriorityToReturningParentData As Boolean,
            lstDataSources As Dictionary(Of String, CCC_DataSource_LinkRow))
        ' Declared outside the loop, so candidates from earlier passes are still in the list on
        ' later passes.
        Dim lstPossibleLinks As New List(Of CCC_DataSource_LinkRow)

        'Find the Links for the name ONE SET AT A TIME and ONLY AFTER ANOTHER LINK = "" HAS BEEN ADDED
        Dim dsSource As CCCDataSourceDataSet = Nothing
        Dim linkNewLink As CCC_DataSource_LinkRow = Nothing
        Dim intIndex As Integer = -1

        Do
            Dim strDataSourceLinkID As String = lstDataSources.Keys(intIndex)
            Dim lstChildLinks As List(Of CCC_DataSource_LinkRow)

            dsSource = Nothing
            linkNewLink = Nothing
            lstChildLinks = New List(Of CCC_DataSource_LinkRow)

            If intIndex = -1 Then
                'First time through
                dsSource = Me

            Else
                'Use the child data source from the link if possible
                If Len(strDataSourceLinkID) > 0 Then
                    ' A pass whose key is empty has no link to follow, so it has no source and
                    ' adds no candidates.
                    dsSource = CCCMetaData.FindDataSource(lstDataSources(strDataSourceLinkID).ChildDataSourceID.GetValueOrDefault, UserProps, Nothing)
                Else
                    'Can't find possible child links because no link exists
                End If
            End If

            If dsSource IsNot Nothing Then
                ' GetPossibleLinks on the source's Links table gives the candidates for the
                ' requested name.
                lstChildLinks = dsSource.Links.GetPossibleLinks(LinkNameOrDataSourceLinkID, True)
            End If

            For Each linkrow As CCC_DataSource_LinkRow In lstChildLinks
                ' With OnlyUseDBColumns, a link is kept only if it also passes the inner test:
                ' ChildLinkUsesDBColumns True and ParentLinkUsesDBColumns not Nothing. Otherwise
                ' every candidate is kept.
                If OnlyUseDBColumns Then
                    'Only add links that JUST use the relevant child DB column values (no lookups or user entered data)
                    If linkrow.ParentLinkUsesDBColumns = True OrElse linkrow.ParentLinkUsesDBColumns = Nothing Then
                        If linkrow.ChildLinkUsesDBColumns = True AndAlso linkrow.ParentLinkUsesDBColumns IsNot Nothing Then
                            'the link uses all db links on both sides if BOTH USEDBCOLUMNS are TRUE
                            lstPossibleLinks.Add(linkrow)
                        Else
                            'Ignore all others
                        End If
                    Else
                        'Ignore all others
                    End If
                Else
                    'We just want possible links instead (for Y join links for example). 
                    'This can include links that use manually entered columns for the link
                    lstPossibleLinks.Add(linkrow)
                End If
            Next

            ' A single candidate is taken at once, without looking at names.
            If lstPossibleLinks.Count = 1 Then
                linkNewLink = lstPossibleLinks(0)
                GetChildDataLinksToLoad_AddLinkItem(LinkNameOrDataSourceLinkID, linkNewLink, lstDataSources)
                Exit Sub

            ElseIf lstPossibleLinks.Count > 1 Then
                Dim lstMatchCriteria1 As New List(Of CCC_DataSource_LinkRow)

                'Used to find parent links to the SelectedDataSource
                If GivePriorityToReturningParentData = True Then
                    '1) Look through child data sources first, then ALSO Look at Parent Data Sources - to find exact match with SelectedDataSourceRow
                    '2nd IF is for a single linkrowx for the selected data source - return the Parent Data Source linkrowx
                    For Each linkrow As CCC_DataSource_LinkRow In lstPossibleLinks
                        If linkrow.ChildDataSourceID = DataSourceRow.DataSourceID Then
                            If String.Equals(linkrow.ParentDataSourceLinkName, LinkNameOrDataSourceLinkID, StringComparison.OrdinalIgnoreCase) Then
                                lstMatchCriteria1.Add(linkrow)
                            End If
                        End If
                    Next
                Else
                    'If no data source selected, then just go with the FIRST, NON-AMBIGUOUS rowx (in child and then parent order)

                    '1) Look through parent data sources first, then ALSO look at Children datasources - to return child data sources first
                    '2nd IF is for a single linkrowx for the child datasource - return the Child Data Source linkrowx
                    For Each linkrow As CCC_DataSource_LinkRow In lstPossibleLinks
                        If linkrow.ParentDataSourceID = DataSourceRow.DataSourceID Then
                            If String.Equals(linkrow.ChildDataSourceLinkName, LinkNameOrDataSourceLinkID, StringComparison.OrdinalIgnoreCase) Then
                                lstMatchCriteria1.Add(linkrow)
                            End If
                        End If
                    Next
                End If


                Dim lstMatches() As CCC_DataSource_LinkRow
                ' If that finds nothing, it takes every parent-name match and then every
                ' child-name match, in that order. For example, a link named "Owner" on its parent
                ' side comes before one named "Owner" on its child side.
                If lstMatchCriteria1.Count = 0 Then
                    Dim lstMatchCriteria2 As New List(Of CCC_DataSource_LinkRow)

                    '1) Look for Parents with Matching DataSource Next
                    For Each linkrow As CCC_DataSource_LinkRow In lstPossibleLinks
                        If String.Equals(linkrow.ParentDataSourceLinkName, LinkNameOrDataSourceLinkID, StringComparison.OrdinalIgnoreCase) Then
                            lstMatchCriteria2.Add(linkrow)
                        End If
                    Next

                    '2) Look for Children with Matching DataSource Next
                    For Each linkrow As CCC_DataSource_LinkRow In lstPossibleLinks
                        If String.Equals(linkrow.ChildDataSourceLinkName, LinkNameOrDataSourceLinkID, StringComparison.OrdinalIgnoreCase) Then
                            lstMatchCriteria2.Add(linkrow)
                        End If
                    Next
                    lstMatches = lstMatchCriteria2.ToArray
                Else
                    lstMatches = lstMatchCriteria1.ToArray
                End If

                ' Only the first match is added; any further matches are ignored.
                If lstMatches.Length >= 1 Then
                    '1 (or more) result found for Parent in lstMatches
                    linkNewLink = lstMatches(0)
                    GetChildDataLinksToLoad_AddLinkItem(LinkNameOrDataSourceLinkID, linkNewLink, lstDataSources)
                    Exit Sub
                Else
                    '0 results found for Parent in lstMatches
                End If
            ElseIf lstPossibleLinks.Count = 0 Then
                'No links to add!
            Else
                Debug.Assert(False)
                'Could never happen
            End If

            ' The loop stops once intIndex reaches the dictionary's count, so an empty dictionary
            ' gets only the first pass, on this data source.
            intIndex += 1
        Loop While intIndex < lstDataSources.Count

    End Sub

    ''' <summary>
    ''' Dictionary.Add throws when the name is already a key, so each requested name can be stored
    ''' only once per dictionary.
    ''' </summary>
    Protected Overridable Sub GetChildDataLinksToLoad_AddLinkItem(LinkNameOrDataSourceLinkID As String,
         linkToAdd As CCC_DataSource_LinkRow,
         lstDataSources As Dictionary(Of String, CCC_DataSource_LinkRow))
        lstDataSources.Add(LinkNameOrDataSourceLinkID, linkToAdd)

        If linkToAdd.ParentDataSourceID.GetValueOrDefault = DataSourceRow.DataSourceID Then
            Dim arysParent() As String = linkToAdd.ParentKeyFields.Split(","c)
            For Each str As String In arysParent
            Next
        End If
    End Sub

    ''' <summary>
    ''' Creates a fresh SQL writer for the given connect info and returns that writer's formatter.
    ''' </summary>
    Friend Shared Function GetSQLFormatter(DBInfo As CCCDatabaseConnectInfo) As CCCSQLLanguageFormatter
        Dim SQLWriter As CCCSQLLanguageWriter = CCCObjectFactory.CreateObject(Of CCCSQLLanguageWriter)()
        SQLWriter.SetDBInfo(DBInfo)

        Return SQLWriter.SQLLanguageFormatter
    End Function

    Private m_SQLFormatter As CCCSQLLanguageFormatter
    ''' <summary>
    ''' Built on first use and kept afterwards. OLE DB data sources use their own database, and all
    ''' others use the query database, so the type chosen at the first access stays for this
    ''' instance.
    ''' </summary>
    Protected Overridable ReadOnly Property SQLFormatter() As CCCSQLLanguageFormatter
        Get
            If m_SQLFormatter Is Nothing Then
                Dim DBInfo As CCCDatabaseConnectInfo
                If IsOLEDB Then
                    'Writes OLEDB data to the OLEDB data source's database
                    DBInfo = GetDBInfoForOLEDBDataSource()
                Else
                    'Writes data to the main system database
                    DBInfo = GetDBInfoQueryWillBeExecutedUsing()
                End If

                m_SQLFormatter = CCCDataSourceDataSet.GetSQLFormatter(DBInfo)
            End If

            Return m_SQLFormatter
        End Get
    End Property

    ''' <summary>
    ''' Cleans the name with CleanColumnCaption and wraps it in the formatter's object enclosing
    ''' characters. Table and column names in the CREATE TABLE and INSERT statements go through
    ''' this, so they match.
    ''' </summary>
    Protected Overridable Function FormatOLEDBTableOrColumnName(TableName As String) As String
        Return SQLFormatter.DBObjectEncloseCharBegin & SQLFormatter.CleanColumnCaption(TableName) & SQLFormatter.DBObjectEncloseCharEnd
    End Function

    ''' <summary>
    ''' The query uses the SQL Server catalog (dbo.sysobjects, OBJECT_ID, OBJECTPROPERTY). The
    ''' enclosed name is prefixed with "[dbo]." and passed as a parameter. Any non-null scalar
    ''' result means the user table exists.
    ''' </summary>
    Public Overridable Function DoesOLEDBTableExist(TableName As String, DBInfo As CCCDatabaseConnectInfo) As Boolean
        TableName = FormatOLEDBTableOrColumnName(TableName)
        'Replace the 'dbo' if needed if using sql. Would need to extract in other systems
        Dim strSQL As String = "SELECT id FROM dbo.sysobjects WHERE id = OBJECT_ID(@TableName) AND OBJECTPROPERTY(id, N'IsUserTable') = 1"

        Dim data As CCCDataCommandLibrary = CCCObjectFactory.CreateObject(Of CCCDataCommandLibrary)(Me)
        data.SetDBInfo(DBInfo)
        Dim command As New EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXDataCommandParameters(strSQL, DataAccess.CommandType.Text, Nothing, Nothing)
        command.Parameters = {New DataAccess.FENSALIXDataCommandParameters.FENSALIXDataCommandParameter("TableName", "[dbo]." & TableName, DataAccess.ParameterDirection.Input)}
        Dim objResult As Object = data.CommandExecuteScalar(command)

        Return Not CCCBlankLibrary.IsNull(objResult)
    End Function

    Public Overridable ReadOnly Property IsOLEDB As Boolean
        Get
            Return DataSourceRow IsNot Nothing AndAlso DataSourceRow.IsOLEDB
        End Get
    End Property

    ''' <summary>
    ''' The existence test compares TABLE_NAME with the sanitised raw name, while DROP TABLE uses
    ''' the enclosed name. Both come from the same TableName argument.
    ''' </summary>
    Protected Overridable Sub DropOLEDBTableIfExists(TableName As String, DBInfo As CCCDatabaseConnectInfo)
        Dim SanitisedTableName As String = SQLFormatter.SanitiseSQLValueString(TableName, True)
        TableName = FormatOLEDBTableOrColumnName(TableName)

        Dim data As CCCDataCommandLibrary = CCCObjectFactory.CreateObject(Of CCCDataCommandLibrary)(Me)
        data.SetDBInfo(DBInfo)
        Dim command As New EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXDataCommandParameters(
           "IF EXISTS (SELECT * FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = '" & SanitisedTableName & "') " &
           "DROP TABLE " & TableName, DataAccess.CommandType.Text, Nothing, Nothing)
        data.CommandExecute(command)
    End Sub

    ''' <summary>
    ''' Builds one parameter per DB column of this set's own Columns table, skipping byte-array
    ''' columns. The argument is only checked for Nothing. Numbers go up only for kept columns: DB
    ''' columns A and C around a byte-array column B get Param_0 and Param_1.
    ''' </summary>
    Protected Overridable Function GetOLEDBQueryParameters(Columns As CCC_DataSource_ColumnDataTable) As CCCOLEDBDataSourceQueryParameter()
        CCCCheck.CheckNotNothing(Columns, "Columns")

        Dim lstQueries As New List(Of CCCOLEDBDataSourceQueryParameter)

        Dim intParameterAt As Integer = 0
        For Each colCol As CCC_DataSource_ColumnRow In Me.Columns
            If colCol.ColumnType = ColumnType.DBColumn AndAlso Not String.Equals(colCol.CodeDataType, "System.Byte[]", StringComparison.OrdinalIgnoreCase) Then
                Dim oleParam As New CCCOLEDBDataSourceQueryParameter
                oleParam.DataSourceColumnName = colCol.DataSourceColumnName
                oleParam.ParameterName = "Param_" & intParameterAt
                intParameterAt += 1
                lstQueries.Add(oleParam)
            End If
        Next

        Return lstQueries.ToArray
    End Function

    ''' <summary>
    ''' A missing or unreadable file gives a null last-write time, and the library works out the
    ''' status from that. ForceUpdate marks the data out of date. Data reported up to date is also
    ''' treated as out of date when its physical table is missing, keeping the same file time and
    ''' table name.
    ''' </summary>
    Protected Overridable Function GetOLEDBDataStatus(ForceUpdate As Boolean, BDBInfo As CCCDatabaseConnectInfo) As CCCOLEDBDataStatus
        Dim saveLastWriteTimeUtc As DateTime? = Nothing
        Try
            saveLastWriteTimeUtc = System.IO.File.GetLastWriteTimeUtc(DataSourceRow.OLEDBFilePath)
        Catch ex As Exception
            saveLastWriteTimeUtc = Nothing
        End Try

        Dim dsStatus As CCCOLEDBDataStatus = CCCOLEDBDataLibrary.GetOLEDBDataStatus(Me, saveLastWriteTimeUtc)
        If ForceUpdate Then
            dsStatus.IsDataUpToDate = False
        ElseIf dsStatus.IsDataUpToDate Then
            If DoesOLEDBTableExist(dsStatus.OLEDBPhysicalTableName, BDBInfo) Then
                Return dsStatus
            Else
                Return New CCCOLEDBDataStatus(False, dsStatus.ActualOLEDBFileLastModifiedTimeUTC, dsStatus.OLEDBPhysicalTableName)
            End If
        End If

        Return dsStatus
    End Function

    ''' <summary>
    ''' Caches the physical table name. TransferOLEDBDataToDatabaseIfNecessary sets it to the table
    ''' it is about to fill.
    ''' </summary>
    Private m_strOLEDBPhysicalTableName As String = Nothing

    ''' <summary>
    ''' With no single data source row, Standard is returned.
    ''' </summary>
    Public Overridable ReadOnly Property DataSourceObjectType() As DataSourceObjectType
        Get
            If DataSourceRow IsNot Nothing Then
                Return DataSourceRow.DataSourceObjectTypeForRow
            Else
                Return EvlaVan.TorbeRel.VallaDor.DataSourceObjectType.Standard
            End If
        End Get
    End Property

    ''' <summary>
    ''' Non-OLE DB data sources give Nothing. An empty cache is filled from CCCOLEDBDataLibrary on
    ''' each access until it holds a name.
    ''' </summary>
    Public Overridable ReadOnly Property OLEDBPhysicalTableName() As String
        Get
            If IsOLEDB Then
                If Len(m_strOLEDBPhysicalTableName) = 0 Then
                    m_strOLEDBPhysicalTableName = CCCOLEDBDataLibrary.GetOLEDBPhysicalTableName(Me)
                End If

                Return m_strOLEDBPhysicalTableName
            Else
                Return Nothing
            End If
        End Get
    End Property

    Private m_OLEDBDBInfo As CCCDatabaseConnectInfo = Nothing

    ''' <summary>
    ''' Fails through CCCCheck for non-OLE DB data sources or when no connect info can be found.
    ''' Once found, the connect info is cached for later calls.
    ''' </summary>
    Protected Overridable Function GetDBInfoForOLEDBDataSource() As CCCDatabaseConnectInfo
        CCCCheck.CheckCondition(IsOLEDB, "Not an OLE DB data source")
        If m_OLEDBDBInfo Is Nothing Then
            m_OLEDBDBInfo = CCCDatabaseConnectInfoList.FindDatabaseConnectInfo(Me, False)
        End If
        CCCCheck.CheckCondition(m_OLEDBDBInfo IsNot Nothing, "Could not find Database Connect Info for data source '{0}'", DataSourceRow.Caption)
        Return m_OLEDBDBInfo
    End Function

    ''' <summary>
    ''' The order matters. The file must exist; then the connect info and status are read. If the
    ''' data is out of date, the table is dropped and recreated, the rows are inserted, and finally
    ''' the file's time is recorded so the next status check can report the data as up to date. A
    ''' missing file does nothing.
    ''' </summary>
    Public Overridable Sub TransferOLEDBDataToDatabaseIfNecessary(ForceTransfer As Boolean)
        CCCCheck.CheckCondition(IsOLEDB, "Not an OLEDB Data Source")

        If DoesOLEDBSourceFileExist() Then
            Dim BDBInfo As CCCDatabaseConnectInfo = GetDBInfoForOLEDBDataSource()
            Dim dsStatus As CCCOLEDBDataStatus = GetOLEDBDataStatus(ForceTransfer, BDBInfo)

            If dsStatus.IsDataUpToDate = False Then
                Dim strTempTableName As String = dsStatus.OLEDBPhysicalTableName
                ' Records the table being filled, so OLEDBPhysicalTableName returns it from now
                ' on.
                m_strOLEDBPhysicalTableName = strTempTableName

                CCCCheck.CheckCondition(BDBInfo IsNot Nothing, "Could not locate Database Connect Info for the OLEDB data source, " & DataSourceRow.Caption)

                Dim ConType As CCCOLEDBBaseConnectionType = CreateOLEDBConnectionType(Me.DataSourceObjectType, DataSourceRow.OLEDBFilePath, DataSourceRow.OLEDBPassword)

                CreateTempTableForOLEDBData(strTempTableName, BDBInfo, ConType)

                TransferDataToTempTable(strTempTableName, BDBInfo, ConType)

                'Save last write time in meta data
                If dsStatus.ActualOLEDBFileLastModifiedTimeUTC IsNot Nothing Then
                    ' If recording the time fails, the exception is not rethrown; the data source
                    ' row's table is instead passed to MakeDataTableReadOnly.
                    Try
                        CCCOLEDBDataLibrary.SetOLEDBDataSourcesLastUpdateTime(Me, dsStatus.ActualOLEDBFileLastModifiedTimeUTC.Value)
                    Catch ex As Exception
                        CCCDataSetLibrary.MakeDataTableReadOnly(DataSourceRow.Table)
                    End Try
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Drops any existing table with the name before building CREATE TABLE under [dbo].
    ''' </summary>
    Protected Overridable Sub CreateTempTableForOLEDBData(TableName As String, DBInfo As CCCDatabaseConnectInfo,
     ConType As CCCOLEDBBaseConnectionType)

        DropOLEDBTableIfExists(TableName, DBInfo)

        Dim strSQL As New System.Text.StringBuilder

        TableName = FormatOLEDBTableOrColumnName(TableName)

        strSQL.Append("CREATE TABLE [dbo].").Append(TableName).Append("(")

        Dim data As CCCDataCommandLibrary
        Dim command As CCCDataCommandParameters

        Dim blnIsFirstColumn As Boolean = True
        For Each colCol As CCC_DataSource_ColumnRow In Columns
            ' Uses the same DB-column and byte-array filter as GetOLEDBQueryParameters, over the
            ' same Columns table, so the created columns match the INSERT column list in order.
            If colCol.ColumnType = ColumnType.DBColumn AndAlso Not String.Equals(colCol.CodeDataType, "System.Byte[]", StringComparison.OrdinalIgnoreCase) Then
                If blnIsFirstColumn = False Then
                    strSQL.Append(",")
                End If

                ' Without a MaxTextLength, 0 is passed, and DataTypeToSQLType maps text columns of
                ' length 0 to VARCHAR(MAX).
                Dim maxLen As Integer = 0
                If colCol.MaxTextLength.HasValue Then
                    maxLen = colCol.MaxTextLength.Value
                End If

                Dim strSQLType As String = DataTypeToSQLType(colCol.CodeDataType, maxLen)
                ' Every column is nullable, so empty source cells can be stored. The name is
                ' formatted the same way as in the INSERT, so both refer to the same column.
                strSQL.Append(FormatOLEDBTableOrColumnName(colCol.DataSourceColumnName)).Append(" ").Append(strSQLType).Append(" NULL")

                blnIsFirstColumn = False
            End If
        Next
        strSQL.Append(")")

        data = CCCObjectFactory.CreateObject(Of CCCDataCommandLibrary)(Me)
        data.SetDBInfo(DBInfo)
        command = New EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXDataCommandParameters(strSQL.ToString, DataAccess.CommandType.Text, Nothing, Nothing)
        data.CommandExecute(command)
    End Sub

    ''' <summary>
    ''' Both arguments are checked for Nothing. The source name comes from DataSourceName through
    ''' CCCOLEDBDataLibrary, and the schema is read from the OLE DB source through the schema
    ''' library.
    ''' </summary>
    Public Shared Function GetSchemaForOLEDBDataSource(ConType As CCCOLEDBBaseConnectionType, rowDataSource As CCC_DataSourceRow) As CCCDatabaseSchemaDataSet
        CCCCheck.CheckNotNothing(ConType, "ConType")
        CCCCheck.CheckNotNothing(rowDataSource, "rowDataSource")

        'Get the schema info from the Data Source
        Return CCCDatabaseSchemaLibrary.GetInstance.GetSchemaFromOLEDBSource(ConType,
                                                                            CCCOLEDBDataLibrary.GetOLEDBSourceNameFromDataSourceName(rowDataSource.DataSourceName))
    End Function

    Protected Overridable Sub TransferDataToTempTable(TableName As String, DBInfo As CCCDatabaseConnectInfo,
     ConType As CCCOLEDBBaseConnectionType)

        Dim conDSource As System.Data.OleDb.OleDbConnection = Nothing
        Dim dr As System.Data.OleDb.OleDbDataReader = Nothing

        TableName = FormatOLEDBTableOrColumnName(TableName)

        Dim OLEDB As New CCCOLEDBConnectionLibrary(ConType)
        OLEDB.SourceType = CCCOLEDBConnectionLibrary.ParameterTypeEnum.TableName
        OLEDB.Source = CCCOLEDBDataLibrary.GetOLEDBSourceNameFromDataSourceName(DataSourceRow.DataSourceName)

        Try
            conDSource = OLEDB.CreateOLEDBConnection()

            Dim comToRead As System.Data.OleDb.OleDbCommand = OLEDB.CreateOLEDBCommandForData(conDSource)
            dr = comToRead.ExecuteReader()

            Dim data As CCCDataCommandLibrary = CCCObjectFactory.CreateObject(Of CCCDataCommandLibrary)(Me)
            data.SetDBInfo(DBInfo)

            Dim strSQL As New System.Text.StringBuilder
            strSQL.Append("INSERT INTO ").Append(TableName).Append(" (")

            Dim arlParams() As CCCOLEDBDataSourceQueryParameter = GetOLEDBQueryParameters(Columns)

            Dim blnIsFirstColumn As Boolean = True
            For Each datCol As CCCOLEDBDataSourceQueryParameter In arlParams
                If Not blnIsFirstColumn Then
                    strSQL.Append(",")
                End If

                strSQL.Append(FormatOLEDBTableOrColumnName(datCol.DataSourceColumnName))

                blnIsFirstColumn = False
            Next
            strSQL.Append(") VALUES (")

            blnIsFirstColumn = True
            For Each datCol As CCCOLEDBDataSourceQueryParameter In arlParams
                If Not blnIsFirstColumn Then
                    strSQL.Append(",")
                End If

                strSQL.Append("@").Append(datCol.ParameterName)

                blnIsFirstColumn = False
            Next
            strSQL.Append(")")

            Dim comTemp As New CCCDataCommandParameters(strSQL.ToString, DataAccess.CommandType.Text, Nothing, Nothing)

            ' The command text is built once, and the parameter array is replaced for each row.
            ' Null cells are sent as DBNull.Value.
            While dr.Read()
                Dim tempParams As New List(Of DataAccess.FENSALIXDataCommandParameters.FENSALIXDataCommandParameter)
                For Each datCol As CCCOLEDBDataSourceQueryParameter In arlParams
                    Dim intOrdinal As Integer
                    Dim objValue As Object
                    objValue = DBNull.Value
                    Try
                        ' The ordinal is looked up by column name for every row. A column missing
                        ' from the file is reported through CCCCheck with the connection type and
                        ' the file name.
                        intOrdinal = dr.GetOrdinal(datCol.DataSourceColumnName)
                    Catch ex As Exception
                        CCCCheck.CheckCondition(False, "The column '{0}' appears to not exist in the {1} file, '{2}'",
                           datCol.DataSourceColumnName, ConType.ConnectionTypeKey, ConType.DataSource)
                    End Try

                    If dr.IsDBNull(intOrdinal) Then
                        'Leave as dbnull
                    Else
                        objValue = dr.GetValue(intOrdinal)
                    End If
                    tempParams.Add(New DataAccess.FENSALIXDataCommandParameters.FENSALIXDataCommandParameter(datCol.ParameterName, objValue, DataAccess.ParameterDirection.Input))
                Next

                comTemp.Parameters = tempParams.ToArray

                data.CommandExecute(comTemp)
            End While

            ' On success the reader and connection are closed directly.
            dr.Close()
            conDSource.Close()
        Catch ex As Exception
            OLEDB.CloseDataReaderIfOpen(dr)
            OLEDB.CloseConnectionIfOpen(conDSource)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Access uses the file filter "*.mdb;*.accdb" and passes OLEDBPassword. Excel uses
    ''' "*.xls;*.xlsx", passes no password and sets the last flag. Any other object type fails
    ''' through CCCCheck.
    ''' </summary>
    Public Shared Function CreateOLEDBConnectionType(DSObjectType As DataSourceObjectType, FilePath As String, OLEDBPassword As String) As CCCOLEDBBaseConnectionType
        Dim ConType As CCCOLEDBBaseConnectionType
        Select Case DSObjectType
            Case EvlaVan.TorbeRel.VallaDor.DataSourceObjectType.Access
                ConType = CCCOLEDBConnectionTypeFactory.CreateConnectionType("Access", Nothing, FilePath, "*.mdb;*.accdb", Nothing,
                                                                             False, Nothing, OLEDBPassword, False)
            Case EvlaVan.TorbeRel.VallaDor.DataSourceObjectType.Excel
                ConType = CCCOLEDBConnectionTypeFactory.CreateConnectionType("Excel", Nothing, FilePath, "*.xls;*.xlsx", Nothing,
                                                                             False, Nothing, Nothing, True)
            Case Else
                CCCCheck.CheckCondition(False, "Invalid Data Source Object Type")
                ConType = Nothing

        End Select

        Return ConType
    End Function

    ''' <summary>
    ''' The type name is trimmed and lower-cased before it is matched, so "System.Int32 " and
    ''' "system.int32" both give INT. Single, Double and Decimal all map to DECIMAL(38,6).
    ''' </summary>
    Public Shared Function DataTypeToSQLType(CodeDataType As String, MaxLength As Integer?) As String
        Dim strDataType As String = Trim(LCase(CodeDataType))

        Select Case strDataType
            Case "system.byte"
                Return "TINYINT"
            Case "system.int16"
                Return "SMALLINT"
            Case "system.int32"
                Return "INT"
            Case "system.int64"
                Return "BIGINT"
            Case "system.guid"
                Return "UNIQUEIDENTIFIER"
            Case "system.datetime"
                Return "DATETIME"
            Case "system.decimal"
                Return "DECIMAL(38,6)"
            Case "system.boolean"
                Return "BIT"
            Case "system.single"
                Return "DECIMAL(38,6)"
            Case "system.double"
                Return "DECIMAL(38,6)"
            Case "system.byte[]"
                Return "VARBINARY(MAX)"
            Case Else
                ' Any unlisted type is stored as text. A length from 1 to 8000 is kept, for
                ' example 50 gives VARCHAR(50), while Nothing, 0, negative values or 9000 give
                ' VARCHAR(MAX).
                If (MaxLength IsNot Nothing AndAlso MaxLength > 0) AndAlso (MaxLength <= 8000) Then
                    Return "VARCHAR(" & MaxLength & ")"
                Else
                    Return "VARCHAR(MAX)"
                End If
        End Select
    End Function

    ''' <summary>
    ''' Fails through CCCCheck for non-OLE DB data sources. An empty path, or an exception while
    ''' checking the path, gives False.
    ''' </summary>
    Public Function DoesOLEDBSourceFileExist() As Boolean
        CCCCheck.CheckCondition(IsOLEDB, "Not an OLEDB Data Source")

        Try
            Return Len(DataSourceRow.OLEDBFilePath) > 0 AndAlso System.IO.File.Exists(DataSourceRow.OLEDBFilePath)
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
