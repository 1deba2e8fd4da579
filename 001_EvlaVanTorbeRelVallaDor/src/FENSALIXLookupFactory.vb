Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports System.Linq

'*********************************************************
'   Class:      FENSALIXLookupFactory
'
''' <summary>
''' The FENSALIXLookupFactory is responsible for creating a FENSALIXLookup object for a FENSALIXDataColumn
''' that uses a lookup.
''' </summary>
''' <remarks>
''' Subclasses need to implement a CreateLookup method which fills in the
''' FENSALIXLookup object given the parameters. 
''' This is then used by the FENSALIXDataColumn class to provide a Lookup object for that column.
''' Subclasses also need to override the GetLookupForControlCore and implement how the
''' correct column is found so that the correct Lookup object can be found.
''' </remarks>
'
' Change history:
'   Date        Ticket  Details
'   10/12/2007          Added the FENSALIX Header to this file.
'   19/07/2011  #11472  GetLookupForControl now supports single column lookups.
'   13/03/2013  #12993  Add support for LookupDataViewID
'   05/02/2014  #12569  Added FENSALIXUserProps parameters to FindDataSource calls
'   04/10/2014  #13225  Add lookup view filters if DefaultReportForThisColumn is specified.
'   18/03/2015  #13930  Lookups are not including fensalix_systemuser_config and fensalix_organisation_config.
'   20/03/2015  #13931  XTab Lookup box doesn't respect Lookup View filter "=Parameter()" expressions because
'                       it just uses FENSALIXLookupFactory.GetLookupForControl.
'********************************************************
Public Class FENSALIXLookupFactory
    Inherits CCCbaseSharedReplaceableLibrary(Of FENSALIXLookupFactory)

    Public Sub New()
        MyBase.New(False)
    End Sub

    Public Sub New(ByVal UseAsLocalInstance As Boolean)
        MyBase.New(UseAsLocalInstance)
    End Sub

    Private m_columnInfo As ICCCAvailableColumn
    Private m_column As FENSALIXDataColumn
    Private m_LookupDatabaseLogicalName As String

    ''' <summary>
    ''' Must run before CreateLookup or CreateDataView, which read the column info stored here. The
    ''' column must not be Nothing because its DataSourceColumnInfo is read straight away.
    ''' </summary>
    Public Sub Initialise(ByVal column As FENSALIXDataColumn, ByVal LookupDatabaseLogicalName As String)
        m_column = column
        m_columnInfo = column.DataSourceColumnInfo
        m_LookupDatabaseLogicalName = LookupDatabaseLogicalName
    End Sub

    Protected Friend ReadOnly Property ColumnInfo() As ICCCAvailableColumn
        Get
            Return m_columnInfo
        End Get
    End Property

    Protected Friend ReadOnly Property Column() As FENSALIXDataColumn
        Get
            Return m_column
        End Get
    End Property

    Protected Friend Overloads Function GetUserProps(ByVal row As FENSALIXDataRow, ByVal ViewFromGrid As FENSALIXDataViewDataSet) As FENSALIXUserProps
        Return GetUserProps(row, ViewFromGrid, Column)
    End Function

    ''' <summary>
    ''' The first source that has user props wins: the row's table, then the column's table, then
    ''' the grid view. Returns Nothing when none of them carries user props.
    ''' </summary>
    Public Overloads Shared Function GetUserProps(ByVal row As FENSALIXDataRow, ByVal ViewFromGrid As FENSALIXDataViewDataSet, ByVal Column As FENSALIXDataColumn) As FENSALIXUserProps
        Dim uprops As FENSALIXUserProps = Nothing
        'Get the userprops from the Row, Column or ViewFromGrid.  
        'From the Row/Column: userprops are needed for Static Lookups and for cross database lookups.
        'From the Row doesn't work if the PK field is emptystring, so swap to Column.
        'From the viewFromGrid doesn't work if the PK field is not on the grid.
        If row IsNot Nothing Then uprops = row.Table.UserProps
        If uprops Is Nothing AndAlso Column IsNot Nothing Then uprops = Column.Table.UserProps
        If uprops Is Nothing AndAlso ViewFromGrid IsNot Nothing Then uprops = ViewFromGrid.UserProps
        Return uprops
    End Function

    '*********************************************************
    '   Function:       CreateLookup
    '
    ''' <summary>
    ''' Create a lookup for the column specific to the Row and ViewFromGrid with
    ''' specific user properties.
    ''' </summary>
    ''' <param name="row"></param>
    ''' <param name="ViewFromGrid"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' If the lookup defined for this column in the data source table only has one column expected, then
    ''' the CreateLookup method can be overridden to provide alternative ways to create the
    ''' FENSALIXLookup object.
    ''' </remarks>
    ''' 
    Public Overridable Function CreateLookup(ByVal row As FENSALIXDataRow, ByVal ViewFromGrid As FENSALIXDataViewDataSet, ByVal LookupDatabaseLogicalName As String) As FENSALIXLookup
        Dim lookup As FENSALIXLookup = Nothing
        'create different types of lookup depending on what is in the column definition.
        'ie call a specific CreateLookup method
        Dim LookupType As LookupType? = ColumnInfo.LookupType
        ' Only Datasource and UseEnum lookups are built. An unset or any other lookup type returns
        ' Nothing.
        If LookupType.HasValue = True AndAlso LookupType.Value = VallaDor.LookupType.UseLookupDataSource Then
            'get the lookup data source and display the lookup from that datasource

            Dim s As String = ColumnInfo.LookupDataSourceName
            Dim uProps As FENSALIXUserProps = GetUserProps(row, ViewFromGrid)

            'get the definition for this lookup.
            Dim dt As FENSALIXDataSourceDataSet = Nothing
            ' This search uses the database name passed in, while the view below takes the name
            ' given to Initialise.
            dt = FENSALIXMetaData.FindDataSource(s, LookupDatabaseLogicalName, uProps, Nothing)

            If dt Is Nothing Then
                Throw New FENSALIXTechnicalException("Unable to create a lookup for column '" & ColumnInfo.Caption & "' .The LookupDataSourceName field defined in the data source metadata (" & s & ") does not map to a valid data source.")
            End If

            Dim t As FENSALIXDataTable = CreateDataTable(dt)
            ' The lookup table carries the user props resolved for the row, so static and
            ' cross-database lookups load in that same context.
            t.UserProps = uProps

            Dim parentrow As FENSALIXDataRow = row
            Dim maintable As FENSALIXDataTable = Nothing
            If parentrow IsNot Nothing Then maintable = parentrow.Table

            Dim view As FENSALIXDataViewDataSet = CreateDataView(row, t, ViewFromGrid)
            view.DataViewLogicalDatabaseName = m_LookupDatabaseLogicalName

            'Get the name of the single key column.
            Dim sKeyColumnName As String = ColumnInfo.LookupDataSourceColumnName
            Dim LookupKeyField As String = ""
            If Len(sKeyColumnName) > 0 Then
                'Lookup Datafield is set directly instead of using Data source table's primary key column.
                LookupKeyField = sKeyColumnName
            Else
                'No lookup datafield set so use the Primary key of the data source table instead.
                FENSALIXCheck.CheckCondition(t.PrimaryKey IsNot Nothing AndAlso t.PrimaryKey.Length = 1, "Data Source ({0}) defined for Lookup ({1}) must have a single Primary Key column defined.", m_columnInfo.LookupDataSourceName, m_columnInfo.Caption)
                ' Index 0 relies on the check above, which fails unless the table has exactly one
                ' key column.
                LookupKeyField = t.PrimaryKey(0).ColumnName
            End If

            lookup = New FENSALIXLookup(t, view, LookupKeyField)
        ElseIf LookupType.HasValue = True AndAlso LookupType.Value = VallaDor.LookupType.UseEnum Then
            Dim enumType As Type = Nothing
            If Len(m_columnInfo.EnumName) > 0 Then
                ' The search is limited to enum types. No match leaves enumType Nothing, and the
                ' exception below is thrown.
                enumType = FENSALIXObjectFactory.FindType(m_columnInfo.EnumName, GetType(System.Enum), AssemblyType.Unspecified)
            End If
            Dim dataType As System.Type = Nothing
            If Len(m_columnInfo.CodeDataType) > 0 Then
                ' A blank CodeDataType leaves dataType Nothing, so the keys fall back to the
                ' enum's underlying type.
                dataType = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(m_columnInfo.CodeDataType)
            End If
            If enumType IsNot Nothing Then
                ' Enum lookups built here always use "ID" as the key column and show friendly
                ' captions.
                lookup = GetLookupFromEnum(enumType, dataType, True, "ID")
            Else
                Throw New FENSALIXTechnicalException("Unable to create a lookup for column '" & ColumnInfo.Caption & "'. The EnumName field defined in the data source metadata (" & m_columnInfo.EnumName & ") does not map to a valid Enum.")
            End If
        End If


        Return lookup
    End Function

    '*********************************************************
    '   Function:       CreateDataView
    '
    ''' <summary>
    ''' Creates the DataView using the Lookup DataTable definition
    ''' </summary>
    ''' <param name="mainDataRow">The main datarow.</param>
    ''' <param name="lookupTable">The lookup datatable to use as a basis for creating the dataview.</param>
    ''' <param name="ViewFromGrid">The dataview to use as a basis, usually from a dialog where the user has selected a filter, columns and sort.</param>
    ''' <returns>FENSALIXDataViewDataSet</returns>
    ''' <remarks></remarks>
    '
    ''' Change history:
    '''   Date        Ticket  Details
    '''   01/03/2011  #11177  Lookups for Historical Data don't work well when they rely on the main data set or on multiple rows 
    '''                       on different tables as a filter.  Add filter that's original value as the SnapshotID.  
    '''   07/08/2012  #12741  Changes to make LookupDataViewID work better.
    Public Overridable Function CreateDataView(ByVal mainDataRow As FENSALIXDataRow, ByVal lookupTable As FENSALIXDataTable, ByVal ViewFromGrid As FENSALIXDataViewDataSet) As FENSALIXDataViewDataSet
        FENSALIXCheck.CheckNotNothing(lookupTable, "lookupTable")
        Dim view As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(lookupTable, True)
        ' This is an exact type test, so a subclass of the snapshot table does not get this
        ' column, filter and sort setup.
        If lookupTable.GetType() Is GetType(FENSALIX_DataSource_SnapshotDataTable) Then
            Dim snapshotTable As FENSALIX_DataSource_SnapshotDataTable = TryCast(lookupTable, FENSALIX_DataSource_SnapshotDataTable)
            view.Columns.Clear()
            ' Only the description column is shown for snapshots.
            view.Columns.EnsureColumnsAreSelected(True, False, snapshotTable.DescriptionColumn)
            ' The snapshot ID filter is added only when the view has no filter on that column yet,
            ' so an existing one is not doubled.
            If view.Filters.Where(
               Function(r As FENSALIX_DataView_FilterExpressionRow) r.Expression1 = snapshotTable.SnapshotIDColumn.ColumnName).Count() = 0 Then
                view.Filters.StartBracketBlock()
                Dim snapshotIDs As String = FENSALIX_DataSource_OfflineInfoDataTable.FindSnapshotIDList(m_columnInfo.DataSourceID.GetValueOrDefault())
                ' A blank ID list adds no snapshot restriction and leaves only an empty bracket
                ' pair.
                If Not FENSALIXBlankLibrary.IsBlank(snapshotIDs) Then view.Filters.AddRow(LogicAndOr.And, snapshotTable.SnapshotIDColumn, FilterOperator.OperatorInList, snapshotIDs, False)
                view.Filters.EndBracketBlock()
            End If
            view.SortOrders.Rows.Clear()
            ' Newest snapshots are listed first.
            view.SortOrders.SetColumnSortOrder(SortDirection.Descending, snapshotTable.CreatedDateColumn)
        End If

        If lookupTable.GetType() Is GetType(FENSALIX_DataSource_OfflineInfoDataTable) Then
            Dim datasourceTable As FENSALIX_DataSource_OfflineInfoDataTable = TryCast(lookupTable, FENSALIX_DataSource_OfflineInfoDataTable)
            view.Columns.Clear()
            view.Columns.EnsureColumnsAreSelected(True, False, datasourceTable.SnapshotDateColumn)
            ' When no snapshot ID filter is present, rows are limited to this column's data
            ' source. If a snapshot ID filter already exists, no data source filter is added.
            If view.Filters.Where(
               Function(r As FENSALIX_DataView_FilterExpressionRow) r.Expression1 = datasourceTable.SnapshotIDColumn.ColumnName).Count() = 0 Then
                view.Filters.SetColumnFilter(datasourceTable.DataSourceIDColumn, m_columnInfo.DataSourceID)
            End If
            view.SortOrders.Rows.Clear()
            ' Newest snapshot dates are listed first.
            view.SortOrders.SetColumnSortOrder(SortDirection.Descending, datasourceTable.SnapshotDateColumn)
        End If

        ' TryCast also matches subclasses, unlike the exact type tests above.
        Dim lookupUDFs As FENSALIX_UserDefinedFieldLookupValuesDataTable = TryCast(lookupTable, FENSALIX_UserDefinedFieldLookupValuesDataTable)
        If lookupUDFs IsNot Nothing Then
            'Filter out records which don't apply to the current datasource and column name.
            Dim currentValue As String = Nothing
            ' currentValue stays Nothing when there is no row or the field is null. In that case
            ' only enabled values are offered.
            If (mainDataRow IsNot Nothing) AndAlso (Not mainDataRow.IsNull(Me.ColumnInfo.ColumnName)) Then currentValue = CStr(mainDataRow(Me.ColumnInfo.ColumnName))
            view.Filters.SetColumnFilter(lookupUDFs.DataSourceColumnNameColumn, Me.ColumnInfo.ColumnName)
            view.Filters.SetColumnFilter(lookupUDFs.DataSourceIDColumn, m_columnInfo.DataSourceID)
            ' The bracket reads (IsEnabled = True Or Value = currentValue). A disabled value still
            ' appears when the row already holds it, so the existing value can be shown. For
            ' example, if "Red" is disabled but stored on the row, the list holds Red plus every
            ' enabled value.
            view.Filters.StartBracketBlock()
            view.Filters.AddRow(LogicAndOr.And, lookupUDFs.IsEnabledColumn, FilterOperator.OperatorEquals, True, False)
            If Len(currentValue) > 0 Then
                view.Filters.AddRow(LogicAndOr.Or, lookupUDFs.ValueColumn, FilterOperator.OperatorEquals, currentValue, False)
            End If
            view.Filters.EndBracketBlock()
        End If

        Return view
    End Function

    '*********************************************************
    '   Function:       CreateDataTable
    '
    ''' <summary>
    ''' Returns a FENSALIXDataTable created from the lookup data source metadata logged record.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    Public Overridable Function CreateDataTable(ByVal LookupDataSource As FENSALIXDataSourceDataSet) As FENSALIXDataTable
        FENSALIXCheck.CheckNotNothing(LookupDataSource, "FENSALIXDataSourceDataSet")

        Return FENSALIXDataTableFactory.CreateDataTable(LookupDataSource, True)
    End Function

    ''' <summary>Apply the lookup view filters to the Lookup view.</summary>
    ''' <param name="Lookup"></param>
    ''' <param name="LookupDataViewID"></param>
    ''' <remarks>
    ''' Change history:
    '''   Date        Ticket  Details
    '''   09/08/2013  #13020  Created
    '''               #13225  If LookupDataViewID is in EnforcesDatasetFilter mode then include the filter in the combo box.
    ''' </remarks>
    Private Sub ApplyLookupViewFiltersToLookup(ByVal Lookup As FENSALIXLookup, ByVal LookupDataViewID As Guid)
        Try
            If Lookup IsNot Nothing Then
                Dim LookupViewFilters As New FENSALIXDataViewDataSet
                LookupViewFilters.Load(LookupDataViewID)
                If LookupViewFilters IsNot Nothing Then
                    Dim oDataViewLookup As FENSALIX_DataViewRow = LookupViewFilters.GetMainDataViewRow()
                    'If main table is not set or is the same as the main table for this view then the view should work.
                    Dim DataSourceIDMatches As Boolean? = oDataViewLookup IsNot Nothing AndAlso oDataViewLookup.DataSourceID = Lookup.DataTable.DataSourceID
                    'The owner of the view must also be the current system user.
                    Dim SystemUserIDMatches As Boolean? = DataSourceIDMatches AndAlso oDataViewLookup.SystemUserID.GetValueOrDefault = FENSALIX_SystemUserDataTable.SystemUserID
                    ' A saved view is applied only when both its data source and its owner match.
                    ' A Nothing result (data source not set) also passes this test, so the view
                    ' is applied.
                    If SystemUserIDMatches Is Nothing OrElse SystemUserIDMatches.Value Then
                        If oDataViewLookup.IsSavedView.GetValueOrDefault Then
                            If oDataViewLookup.IncludesFilter Then
                                ' Every filter in the lookup view is made non-editable, not only
                                ' the imported ones. AcceptChanges keeps these flag changes from
                                ' showing as pending edits.
                                Lookup.DataView.Filters.ImportFilterRows(LookupViewFilters.Filters.SelectOrderedUserEditable(oDataViewLookup.DataViewID.GetValueOrDefault), True)
                                For Each oFilter As FENSALIX_DataView_FilterExpressionRow In Lookup.DataView.Filters
                                    oFilter.IsUserEditable = False
                                Next
                                Lookup.DataView.Filters.AcceptChanges()
                            End If
                            If oDataViewLookup.IncludesColumns Then
                                ' The saved view's columns replace the visible columns rather than
                                ' being added to them.
                                Lookup.DataView.Columns.RemoveVisibleColumns()
                                Lookup.DataView.Columns.ImportColumnRows(LookupViewFilters.Columns.SelectOrdered, False)
                            End If
                            ' The default sort is kept when the saved view has no sort rows.
                            If oDataViewLookup.IncludesSortOrder AndAlso LookupViewFilters.SortOrders.Count > 0 Then
                                Lookup.DataView.SortOrders.Clear()
                                Lookup.DataView.SortOrders.ImportSortOrderRows(LookupViewFilters.SortOrders.SelectOrdered)
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    '*********************************************************
    '   Function:       GetLookupForControlCore
    '
    ''' <summary>
    ''' Returns a Lookup for a Column which is used in a controls.
    ''' </summary>
    ''' <param name="ColumnName">Column name for the Lookup</param>
    ''' <param name="LookupDataSourceName">Data source name of the lookup to use</param>
    ''' <param name="LookupKeyField">The Key column field</param>
    ''' <returns></returns>
    ''' <remarks>
    ''' Change history:
    '''   Date        Ticket  Details
    '''   09/08/2013  #13020  Get LookupViewFilters if LookupDataViewID has a value.
    '''                       Apply these to the lookup view filters.
    '''   11/02/2015  #13828  Modified Lookup code to capture controls on override screens as well
    '''   18/03/2015  #13930  Lookups are not including fensalix_systemuser_config and fensalix_organisation_config.
    ''' </remarks>
    Protected Overridable Function GetLookupForControlCore(ByVal ColumnName As String, ByVal LookupDatabaseLogicalName As String, ByVal LookupDataSourceName As String, ByVal LookupKeyField As String, ByVal Row As FENSALIXDataRow, ByVal MainDataTableName As String, ByVal AvailableColumns As ICCCAvailableColumnList, ByVal ViewFromGrid As FENSALIXDataViewDataSet, ByVal LookupDataViewID As Nullable(Of Guid)) As FENSALIXLookup
        Dim lookup As FENSALIXLookup = Nothing
        Dim FoundDataTable As FENSALIXDataTable = Nothing
        Dim FoundDataRow As FENSALIXDataRow = Nothing
        ' The row is used only when its table matches MainDataTableName. Otherwise FoundDataRow
        ' stays Nothing and the lookup is not tied to a row.
        If Row IsNot Nothing AndAlso Len(MainDataTableName) > 0 AndAlso IsTableMainDataTable(Row.Table, MainDataTableName) Then
            'We have a Row arg and the MainDataTableName matches the datarow supplied, so use that datarow
            'to work out which db to go to, and call the .CreateLookup overload that takes a datarow.
            FoundDataTable = Row.Table
            FoundDataRow = Row
        End If

        Dim uprops As FENSALIXUserProps = GetUserProps(Row, ViewFromGrid)
        'Set up a DataTable to use to find the DB and DataSource for this Lookup.
        If FoundDataTable Is Nothing Then
            ' With no main table name, the table is built from the available columns' data source
            ' definition, if there is one.
            If Len(MainDataTableName) = 0 Then
                'Create a datatable with the available column info attached to it, see if we can use the DB of the datasource to get the column info:
                If AvailableColumns IsNot Nothing AndAlso AvailableColumns.DataSourceDefinition IsNot Nothing Then
                    FoundDataTable = FENSALIXDataTableFactory.CreateDataTable(AvailableColumns.DataSourceDefinition, True)
                End If
            Else
                If MainDataTableName.EndsWith("DataTable", StringComparison.OrdinalIgnoreCase) Then
                    'Try to find metadata for the main data table (remove the last 9 chars: "DataTable").
                    Dim dt As FENSALIXDataSourceDataSet = FENSALIXMetaData.FindDataSource(MainDataTableName.Remove(Len(MainDataTableName) - 9, 9), Nothing, uprops, Nothing)
                    If dt IsNot Nothing Then
                        FoundDataTable = FENSALIXDataTableFactory.CreateDataTable(dt, True)
                    Else
                        'Try to find metadata for the main data table (no mods).
                        dt = FENSALIXMetaData.FindDataSource(MainDataTableName, Nothing, uprops, Nothing)
                        If dt IsNot Nothing Then
                            FoundDataTable = FENSALIXDataTableFactory.CreateDataTable(dt, True)
                        End If
                    End If
                Else
                    'Try to find metadata for the main data table (no mods).
                    Dim dt As FENSALIXDataSourceDataSet = FENSALIXMetaData.FindDataSource(MainDataTableName, Nothing, uprops, Nothing)
                    If dt IsNot Nothing Then
                        FoundDataTable = FENSALIXDataTableFactory.CreateDataTable(dt, True)
                    End If
                End If
            End If
        End If

        Dim MainDataColumn As ICCCAvailableColumn = Nothing
        If AvailableColumns IsNot Nothing AndAlso FoundDataTable IsNot Nothing Then
            ' FindByColumnName may return Nothing. The TryCast then gives Nothing and the link
            ' step is skipped.
            Dim AvailableColumn As ICCCAvailableColumn = AvailableColumns.FindByColumnName(ColumnName)
            'Use 'Link:' expression in fensalix_report_column if defined
            Dim oReportColumn As FENSALIX_Report_ColumnRow = TryCast(AvailableColumn, FENSALIX_Report_ColumnRow)
            If oReportColumn IsNot Nothing Then
                Dim MywhereClause As String = oReportColumn.ColumnExpressionText
                If MywhereClause.StartsWith("Link:", StringComparison.OrdinalIgnoreCase) Then
                    Dim oColDataSource As String
                    Dim oColDataColumn As String
                    Try
                        ' "Link:Orders.CustomerID" gives source "Orders" and column "CustomerID".
                        ' The split is at the first dot, so "A.B.C" gives "A" and "B.C". With no
                        ' dot, Substring throws, both parts become Nothing and the link is
                        ' ignored.
                        MywhereClause = MywhereClause.Remove(0, 5)
                        oColDataSource = MywhereClause.Substring(0, MywhereClause.IndexOf("."))
                        oColDataColumn = MywhereClause.Substring(MywhereClause.IndexOf(".") + 1)
                    Catch ex As Exception
                        oColDataSource = Nothing
                        oColDataColumn = Nothing
                    End Try
                    If Len(oColDataSource) > 0 AndAlso Len(oColDataColumn) > 0 Then
                        Dim dt As FENSALIXDataSourceDataSet
                        Try
                            ' A failed search counts as not found, and the code falls through to
                            ' the main table mapping.
                            dt = FENSALIXMetaData.FindDataSource(oColDataSource, Nothing, uprops, Nothing)
                        Catch ex As Exception
                            dt = Nothing
                        End Try
                        If dt IsNot Nothing Then
                            ' The linked column replaces the available column, so MainDataColumn
                            ' then belongs to the linked data source.
                            AvailableColumn = dt.FindByColumnName(oColDataColumn)
                            MainDataColumn = CCCbaseAvailableColumnsDataSet.FindDataSourceColumnForAvailableColumn(AvailableColumn, dt)
                        End If
                    End If
                End If
            End If
            ' Also reached when the link named a column that could not be mapped.
            If MainDataColumn Is Nothing Then
                MainDataColumn = CCCbaseAvailableColumnsDataSet.FindDataSourceColumnForAvailableColumn(AvailableColumn, FoundDataTable.DataSourceDefinition)
            End If
        Else
            'Fix AvailableColumn to a DataSourceColumnRow.
            If (FoundDataTable IsNot Nothing) AndAlso FoundDataTable.Columns.Contains(ColumnName) Then
                Dim MainDataColumnNEW As FENSALIXDataColumn
                MainDataColumnNEW = TryCast(FoundDataTable.Columns(ColumnName), FENSALIXDataColumn)
                If MainDataColumnNEW IsNot Nothing Then MainDataColumn = MainDataColumnNEW.DataSourceColumnInfo
            End If
        End If

        'Now go to the correct database and create a Lookup for the Column.
        Dim CurrentDatabaseConnectInfo As FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfo(LookupDatabaseLogicalName)
        If CurrentDatabaseConnectInfo Is Nothing AndAlso FoundDataTable IsNot Nothing Then
            CurrentDatabaseConnectInfo = FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfo(FoundDataTable, True)
        End If
        If CurrentDatabaseConnectInfo Is Nothing Then
            CurrentDatabaseConnectInfo = FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo
        End If

        Using Scope As New FENSALIXTransactionScope(CurrentDatabaseConnectInfo, TransactionScopeOption.Suppress)
            If MainDataColumn IsNot Nothing Then
                'We know a column with a datasource definition physically exists.
                Dim MainDataColumnNEW As FENSALIXDataColumn
                ' FoundDataTable is never Nothing here, because both paths that set MainDataColumn
                ' require it.
                MainDataColumnNEW = TryCast(FoundDataTable.Columns(ColumnName), FENSALIXDataColumn)
                If MainDataColumnNEW IsNot Nothing Then
                    'Lookup is on the main datatable.
                    lookup = FoundDataTable.CreateLookup(MainDataColumnNEW, FoundDataRow, ViewFromGrid, LookupDatabaseLogicalName)
                Else
                    Dim MainDataColumnSOURCE As FENSALIX_DataSource_ColumnRow = TryCast(MainDataColumn, FENSALIX_DataSource_ColumnRow)

                    If MainDataColumnSOURCE IsNot Nothing Then
                        'Lookup is on a joined datatable: create a datatable from the columns datasource info.
                        Dim JoinedDataSource As FENSALIXDataSourceDataSet = TryCast(MainDataColumnSOURCE.Table.DataSet, FENSALIXDataSourceDataSet)
                        If JoinedDataSource IsNot Nothing Then
                            Dim JoinedDataTable As FENSALIXDataTable = FENSALIXDataTableFactory.CreateDataTable(JoinedDataSource, True)
                            ' MainDataColumn.ColumnName is used here, and after a Link: expression
                            ' it can differ from ColumnName.
                            MainDataColumnNEW = TryCast(JoinedDataTable.Columns(MainDataColumn.ColumnName), FENSALIXDataColumn)
                            ' Built without a row or grid view, so this lookup is not filtered for
                            ' the current record.
                            If MainDataColumnNEW IsNot Nothing Then lookup = JoinedDataTable.CreateLookup(MainDataColumnNEW, Nothing, Nothing, LookupDatabaseLogicalName)
                        End If
                    End If
                End If
            End If

            'If a Lookup could not be created using the column's datasource info then try to create one using the metadata lookups.
            If lookup Is Nothing Then
                Dim ds As FENSALIXDataSourceDataSet = Nothing
                ' Last resort. A blank or unknown LookupDataSourceName leaves lookup Nothing. No
                ' user props are passed to this search, and the caller's LookupKeyField is used as
                ' given.
                If Len(LookupDataSourceName) > 0 Then
                    ds = FENSALIXMetaData.FindDataSource(LookupDataSourceName, LookupDatabaseLogicalName, Nothing, Nothing)
                End If
                If ds IsNot Nothing Then
                    Dim dt As FENSALIXDataTable = FENSALIXDataTableFactory.CreateDataTable(ds, True)
                    Dim view As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(dt, True)
                    lookup = New FENSALIXLookup(dt, view, LookupKeyField)
                End If
            End If
            Scope.Complete()
        End Using 'changed to suppress transaction to stop us checking FENSALIXUserDBSessionDBInfo.TransactionCount

        ' Applied after the scope ends. A Nothing lookup is skipped inside
        ' ApplyLookupViewFiltersToLookup.
        If LookupDataViewID.HasValue Then ApplyLookupViewFiltersToLookup(lookup, LookupDataViewID.Value)
        ' Returns Nothing when no route above produced a lookup.
        Return lookup
    End Function

    Protected Overridable Function IsTableMainDataTable(ByVal Table As FENSALIXDataTable, ByVal MainDataTableName As String) As Boolean
        'MainDataTableName can be any of:
        ' Table.Tablename, Tablename + "DataTable", tablename minus "DataTable", Table.GetType().name + "DataTable", Table.GetType().name 
        '******This function is very similar to code within .CreateLookup for Columns on the main datatable or on joined datatables.

        Dim bFormDataSourceNameMatch As Boolean = String.Equals(Table.DataSourceDefinitionRow.DataSourceName, MainDataTableName, StringComparison.OrdinalIgnoreCase)
        Dim bTableNameMatch As Boolean = String.Equals(Table.TableName, MainDataTableName, StringComparison.OrdinalIgnoreCase)
        Dim bTableName_DataTable_Match As Boolean = String.Equals(String.Format("{0}DataTable", Table.TableName), MainDataTableName, StringComparison.OrdinalIgnoreCase)
        Dim bClassNameMatch As Boolean = String.Equals(Table.GetType().Name, MainDataTableName, StringComparison.OrdinalIgnoreCase)
        Dim bClassName_DataTable_Match As Boolean = String.Equals(String.Format("{0}DataTable", Table.GetType().Name), MainDataTableName, StringComparison.OrdinalIgnoreCase)

        ' Any one case-insensitive match is enough. For example, a table named "Customer" matches
        ' "customerdatatable".
        Return (bFormDataSourceNameMatch OrElse bTableNameMatch OrElse bTableName_DataTable_Match OrElse bClassNameMatch OrElse bClassName_DataTable_Match)
    End Function


    '*********************************************************
    '   Function:       GetLookupForControl
    '
    ''' <summary>
    ''' Returns a Lookup for a Column which is used in a controls.
    ''' </summary>
    ''' <param name="ColumnName">Column name for the Lookup</param>
    ''' <param name="LookupDataSourceName">Data source name of the lookup to use</param>
    ''' <param name="LookupKeyField">The Key column field</param>
    ''' <returns></returns>
    ''' <remarks>
    ''' 
    ''' This class must be created by pushing the factory.
    ''' 
    ''' Change history:
    '''   Date        Ticket  Details
    '''   10/12/2007          Added the FENSALIX Header to this file.  
    '''   07/08/2012  #12741  Changes to make LookupDataViewID work better.
    ''' </remarks>
    Public Overloads Shared Function GetLookupForControl(ByVal ColumnName As String, ByVal LookupDataSourceName As String, ByVal LookupKeyField As String, ByVal Row As FENSALIXDataRow, ByVal MainDataTableName As String, ByVal AvailableColumns As ICCCAvailableColumnList, ByVal ViewFromGrid As FENSALIXDataViewDataSet) As FENSALIXLookup
        ' Passes no database name, so the database comes from the found table or the main system
        ' database.
        Return GetLookupForControl(ColumnName, Nothing, LookupDataSourceName, LookupKeyField, Row, MainDataTableName, AvailableColumns, ViewFromGrid)
    End Function
    Public Overloads Shared Function GetLookupForControl(ByVal ColumnName As String, ByVal LookupDatabaseLogicalName As String, ByVal LookupDataSourceName As String, ByVal LookupKeyField As String, ByVal Row As FENSALIXDataRow, ByVal MainDataTableName As String, ByVal AvailableColumns As ICCCAvailableColumnList, ByVal ViewFromGrid As FENSALIXDataViewDataSet) As FENSALIXLookup
        ' Passes no LookupDataViewID, so no saved view filters are applied.
        Return GetLookupForControl(ColumnName, LookupDatabaseLogicalName, LookupDataSourceName, LookupKeyField, Row, MainDataTableName, AvailableColumns, ViewFromGrid, Nothing)
    End Function
    Public Overloads Shared Function GetLookupForControl(ByVal ColumnName As String, ByVal LookupDatabaseLogicalName As String, ByVal LookupDataSourceName As String, ByVal LookupKeyField As String, ByVal Row As FENSALIXDataRow, ByVal MainDataTableName As String, ByVal AvailableColumns As ICCCAvailableColumnList, ByVal ViewFromGrid As FENSALIXDataViewDataSet, ByVal LookupDataViewID As Nullable(Of Guid)) As FENSALIXLookup
        ' Calls through the shared instance, so an override of GetLookupForControlCore on that
        ' instance is used.
        Return (CCCbaseSharedReplaceableLibrary(Of FENSALIXLookupFactory).GetInstance.GetLookupForControlCore(ColumnName, LookupDatabaseLogicalName, LookupDataSourceName, LookupKeyField, Row, MainDataTableName, AvailableColumns, ViewFromGrid, LookupDataViewID))
    End Function

    '*********************************************************
    '   Function:       GetLookupFromEnum
    '
    ''' <summary>
    ''' Returns a Lookup created from the constants within an Enumeration type.
    ''' </summary>
    ''' <param name="EnumType"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    '
    ''' Change history:
    '''   Date        Ticket  Details
    '''   10/12/2007          Added the FENSALIX Header to this file.  
    Public Overloads Shared Function GetLookupFromEnum(ByVal EnumType As Type) As FENSALIXLookup
        Return (GetLookupFromEnum(EnumType, Nothing, True, "ID"))
    End Function

    Public Overloads Shared Function GetLookupFromEnum(ByVal EnumType As Type, ByVal ShowNiceCaption As Boolean) As FENSALIXLookup
        Return (GetLookupFromEnum(EnumType, Nothing, ShowNiceCaption, "ID"))
    End Function

    ''' <summary>
    ''' A Nothing DataColumnType falls back to the enum's underlying type.
    ''' </summary>
    Public Overloads Shared Function GetLookupFromEnum(ByVal EnumType As Type, ByVal DataColumnType As Type, ByVal ShowNiceCaption As Boolean, ByVal KeyColumnName As String) As FENSALIXLookup
        Dim Data As New Dictionary(Of Object, String)
        If DataColumnType Is Nothing Then
            DataColumnType = System.Enum.GetUnderlyingType(EnumType)
        End If

        ' Enum members that share one value give the same key, and Dictionary.Add throws on the
        ' second of them.
        For Each Value As Object In System.Enum.GetValues(EnumType)
            Dim Key As String = [Enum].GetName(EnumType, Value)
            If ShowNiceCaption Then
                ' This overload uses ChangeDBColumnNameToCaption while the generic overload uses
                ' ChangeNameToFriendlyName, so their captions can differ.
                Key = FENSALIXFieldLibrary.ChangeDBColumnNameToCaption(Key)
            End If
            ' Keys are converted to the column type. For example, a member with value 2 on an
            ' Integer-based enum is stored as the Integer 2, not as the enum.
            Data.Add(Convert.ChangeType(Value, DataColumnType, Globalization.CultureInfo.CurrentCulture), Key)
        Next
        Return (GetSimpleLookup(KeyColumnName, "Description", Data, False, "Enum:" & EnumType.Name))
    End Function

    Public Overloads Shared Function GetLookupFromEnum(Of T As Structure)(ByVal ShowNiceCaption As Boolean, ByVal KeyColumnName As String, ByVal ParamArray FilterExcluding() As T) As FENSALIXLookup
        Dim EnumType As Type = GetType(T)
        ' The Structure constraint admits any value type, so the enum check has to happen at run
        ' time.
        FENSALIXCheck.CheckCondition(EnumType.IsEnum, "Must be an Enumeration Type")
        ' DataColumnType is never set beforehand, so keys here always use the underlying type.
        Dim DataColumnType As Type = Nothing
        If DataColumnType Is Nothing Then
            DataColumnType = System.Enum.GetUnderlyingType(EnumType)
        End If
        Dim Data As New Dictionary(Of Object, String)

        For Each Value As Object In System.Enum.GetValues(EnumType)
            Dim Key As String = [Enum].GetName(EnumType, Value)
            If ShowNiceCaption Then
                Key = FENSALIXStringLibrary.ChangeNameToFriendlyName(Key)
            End If
            ' An omitted ParamArray arrives as an empty array, so this branch runs and every value
            ' is included.
            If FilterExcluding IsNot Nothing Then
                Dim Include As Boolean = True
                For Each ExcludedValue As T In FilterExcluding
                    ' Both sides are boxed values of T, so Equals compares enum values.
                    If Value.Equals(ExcludedValue) Then
                        Include = False
                        Exit For
                    End If
                Next
                If Include Then
                    Data.Add(Convert.ChangeType(Value, DataColumnType, Globalization.CultureInfo.CurrentCulture), Key)
                End If
            Else
                Data.Add(Convert.ChangeType(Value, DataColumnType, Globalization.CultureInfo.CurrentCulture), Key)
            End If

        Next
        Return (GetSimpleLookup(KeyColumnName, "Description", Data, False, "Enum:" & EnumType.Name))
    End Function

    '*********************************************************
    '   Function:       GetSimpleLookup
    '
    ''' <summary>
    ''' Returns a lookup with the given Data, with the KeyColumnName as the main key column.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    '
    ''' Change history:
    '''   Date        Ticket  Details
    '''   10/12/2007          Added the FENSALIX Header to this file.  
    Public Shared Function GetSimpleLookup(ByVal KeyColumnName As String, ByVal Data() As String) As FENSALIXLookup
        Dim Items As New Dictionary(Of Object, String)
        ' A repeated string in Data makes Add throw.
        For Each Item As String In Data
            Items.Add(Item, Item)
        Next
        Return (GetSimpleLookup(KeyColumnName, "Description", Items))
    End Function
    '*********************************************************
    '   Function:       GetSimpleLookup
    '
    ''' <summary>
    ''' Returns a lookup with the given Data, with the KeyColumnName as the main key column.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    '
    ''' Change history:
    '''   Date        Ticket  Details
    '''   10/12/2007          Added the FENSALIX Header to this file.  
    Public Shared Function GetSimpleLookup(ByVal KeyColumnName As String, ByVal DescriptionColumnName As String, ByVal Data As Dictionary(Of Object, String)) As FENSALIXLookup
        Return (GetSimpleLookup(KeyColumnName, DescriptionColumnName, Data, False, ""))
    End Function

    '*********************************************************
    '   Function:       GetSimpleLookup
    '
    ''' <summary>
    ''' Returns a lookup with the given Data, with the KeyColumnName as the main key column.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    '
    ''' Change history:
    '''   Date        Ticket  Details
    '''   10/12/2007          Added the FENSALIX Header to this file.  
    '''   08/03/2012  #11897  Change Referral Report to Use Variables .
    Public Shared Function GetSimpleLookup(ByVal KeyColumnName As String, ByVal DescriptionColumnName As String, ByVal Data As Dictionary(Of Object, String), ByVal MakeKeyColumnVisible As Boolean, ByVal DataSourceName As String) As FENSALIXLookup
        Dim KeyColumn As New FENSALIXDataColumn(KeyColumnName)
        Dim DescriptionColumn As New FENSALIXDataColumn(DescriptionColumnName, GetType(String))

        Dim tbl As New FENSALIXAdHocDataTable
        tbl.Columns.Add(KeyColumn)
        tbl.Columns.Add(DescriptionColumn)

        tbl.InferMissingMetaData()
        'Give the Lookup a unique data source name as we are creating it as a Primary Key that NEEDS to be unique
        If Len(DataSourceName) > 0 Then
            With (tbl.DataSourceDefinitionRow)
                .DataSourceName = DataSourceName
                .Caption = DataSourceName
            End With
        End If
        With FENSALIXDataSourceDataSet.FindDataSourceColumn(KeyColumn.DataSourceColumnInfo)
            .IsPrimaryKey = True
            .MaxTextLength = 4000
        End With

        With FENSALIXDataSourceDataSet.FindDataSourceColumn(DescriptionColumn.DataSourceColumnInfo)
            .IsDescriptionColumn = True
            .MaxTextLength = 4000
        End With

        ' Marks the key column as the table's primary key. A key equal to one already added makes
        ' Rows.Add throw.
        tbl.Constraints.Add(New UniqueConstraint("PK_Lookup", New DataColumn() {tbl.Columns(KeyColumnName)}, True))

        Dim view As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(tbl)
        ' The key column is hidden unless MakeKeyColumnVisible is set. The description is always
        ' shown, and the list is sorted ascending on it.
        view.Columns.EnsureColumnIsSelected(MakeKeyColumnVisible, False, KeyColumn)
        view.Columns.EnsureColumnIsSelected(True, False, DescriptionColumn)
        view.SortOrders.SetColumnSortOrder(SortDirection.Ascending, DescriptionColumn, True)

        ' Rows are filled in memory below. Reload is turned off before they are added and the
        ' table is marked loaded afterwards, so these rows are the lookup's data.
        tbl.AllowReloadData = False

        For Each Key As Object In Data.Keys
            Dim value As String = ""
            ' The key comes from Data.Keys, so TryGetValue always finds it.
            Data.TryGetValue(Key, value)
            tbl.Rows.Add(New Object() {Key, value})
        Next
        tbl.HasLoadedData = True

        Return (New FENSALIXLookup(tbl, view, KeyColumnName))
    End Function

End Class
