' Defines the typed in-memory table of data source update records and its row class, with a name,
' database name, two integer counters and an update date per data source. The Friend constructor
' names the table and runs InitClass. InitClass creates six columns, makes DataSourceID the
' primary key and calls InitVars, which points the cached column fields back at this table's
' columns when they refer elsewhere. Row properties read and write through the table's column
' accessors. The derived FENSALIX_DataSource_UpdatesDataTable builds its name lookup on
' DataSourceNameColumn.
Imports Microsoft.VisualBasic
Imports System
''' <summary>
''' DebuggerStepThrough makes the debugger step over this class's members rather than into them.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()>
   Public Class baseFENSALIX_DataSource_UpdatesDataTable
	Inherits FENSALIXTypedDataTableBase(Of FENSALIX_DataSource_UpdatesRow, FENSALIX_DataSource_UpdatesDataTableAdapter)

       ''' <summary>
       ''' Cached column references. InitClass sets them, and InitVars or the lazy accessors replace
       ''' any that refer to another table.
       ''' </summary>
       Private columnDatabaseName As FENSALIXDataColumn
       Private columnDataSourceID As FENSALIXDataColumn
       Private columnDataSourceName As FENSALIXDataColumn
       Private columnrowcnt As FENSALIXDataColumn
       Private columnrowmodctr As FENSALIXDataColumn
       Private columnUpdatedDate As FENSALIXDataColumn

       ''' <summary>
       ''' Only calls the base handler; any custom column-change logic goes after that call.
       ''' </summary>
       Protected Overrides Sub OnColumnChanged(e As System.Data.DataColumnChangeEventArgs)
           'AUTO GENERATED CODE: DO NOT TOUCH!!!
           MyBase.OnColumnChanged(e)
           '[Insert partial 'OnColumnChanged(e as System.Data.DataColumnChangeEventArgs)' Code Here]
           '[Insert custom code here, '[Insert partial 'OnColumnChanged(e as System.Data.DataColumnChangeEventArgs)' Code Here]' is an XML comment so that you can write code anywhere above, but it will always be placed here. DO NOT ADD LEADING WHITE SPACE]
       End Sub

       ''' <summary>
       ''' Friend constructor. The base receives the table name, and then InitClass adds the columns
       ''' and the key that everything else relies on.
       ''' </summary>
       Friend Sub New()
           MyBase.New("FENSALIX_DataSource_Updates")
           InitClass()
       End Sub

       ''' <summary>
       ''' Returns the same fixed identifier on every call.
       ''' </summary>
       Public Overrides ReadOnly Property DataSourceID() As Guid
           Get
               Return New Guid("be82d221-a93a-4715-ac6a-49294950032c")
           End Get
       End Property

       ''' <summary>
       ''' Reuses the cached field while its Table is this instance. Otherwise it calls
       ''' FindColumn("DatabaseName", True) and caches the result.
       ''' </summary>
       Public ReadOnly Property DatabaseNameColumn() As FENSALIXDataColumn
           Get
               If columnDatabaseName Is Nothing OrElse Not ReferenceEquals(columnDatabaseName.Table, Me) Then
                   columnDatabaseName = FindColumn("DatabaseName", True)
               End If
               Return columnDatabaseName
           End Get
       End Property
       ''' <summary>
       ''' Returns the field directly, with no owner check or re-lookup.
       ''' </summary>
       Public ReadOnly Property DataSourceIDColumn() As FENSALIXDataColumn
           Get
               Return columnDataSourceID
           End Get
       End Property
       ''' <summary>
       ''' Returns the field directly. FindByDataSourceName in the derived table builds its index
       ''' over this column on first use and keeps that index afterwards, so the field must already
       ''' be set when that first call happens.
       ''' </summary>
       Public ReadOnly Property DataSourceNameColumn() As FENSALIXDataColumn
           Get
               Return columnDataSourceName
           End Get
       End Property
       ''' <summary>
       ''' Same lazy re-lookup as DatabaseNameColumn, keyed by the name "rowcnt".
       ''' </summary>
       Public ReadOnly Property rowcntColumn() As FENSALIXDataColumn
           Get
               If columnrowcnt Is Nothing OrElse Not ReferenceEquals(columnrowcnt.Table, Me) Then
                   columnrowcnt = FindColumn("rowcnt", True)
               End If
               Return columnrowcnt
           End Get
       End Property
       Public ReadOnly Property rowmodctrColumn() As FENSALIXDataColumn
           Get
               If columnrowmodctr Is Nothing OrElse Not ReferenceEquals(columnrowmodctr.Table, Me) Then
                   columnrowmodctr = FindColumn("rowmodctr", True)
               End If
               Return columnrowmodctr
           End Get
       End Property
       ''' <summary>
       ''' Returns the field directly, like DataSourceIDColumn and DataSourceNameColumn.
       ''' </summary>
       Public ReadOnly Property UpdatedDateColumn() As FENSALIXDataColumn
           Get
               Return columnUpdatedDate
           End Get
       End Property

       ''' <summary>
       ''' Points each cached field at the same-named column in Columns and reapplies its data
       ''' source column ID, column type and required flag. The MaxLength and AllowDBNull settings
       ''' from InitClass are not repeated here.
       ''' </summary>
       Public Overrides Sub InitVars()
           'AUTO GENERATED CODE: DO NOT TOUCH!!!
           'If it runs twice because two derived tables share a datatable with the same base, InitVars has already run
           If ReferenceEquals(columnDatabaseName.Table, Me) Then Exit Sub
           ' The guard above reads columnDatabaseName.Table, so that field must be set before
           ' entry. Called from InitClass, the guard exits at once because DatabaseName was just
           ' added to this table. The body runs only when that field refers to another table.
           columnDatabaseName = DirectCast(Columns("DatabaseName"), FENSALIXDataColumn)
           ' A name missing from Columns gives Nothing, so that column is skipped and its field
           ' stays Nothing.
           If columnDatabaseName IsNot Nothing Then
               columnDatabaseName.DataSourceColumnID = New Guid("a478d5b9-b129-45cf-9cd3-ad7c9be5d7a4")
               columnDatabaseName.ColumnType = ColumnType.DBColumn
               columnDatabaseName.DBIsRequired = False
           End If
           columnDataSourceID = DirectCast(Columns("DataSourceID"), FENSALIXDataColumn)
           If columnDataSourceID IsNot Nothing Then
               columnDataSourceID.DataSourceColumnID = New Guid("4b403a0b-0ddd-4e77-98eb-d73dedd257fb")
               columnDataSourceID.ColumnType = ColumnType.DBColumn
               ' Only DataSourceID is marked as required, consistent with its role as the key.
               columnDataSourceID.DBIsRequired = True
           End If
           columnDataSourceName = DirectCast(Columns("DataSourceName"), FENSALIXDataColumn)
           If columnDataSourceName IsNot Nothing Then
               columnDataSourceName.DataSourceColumnID = New Guid("546a2a4b-72ea-44f2-a4f9-7863520a5c97")
               columnDataSourceName.ColumnType = ColumnType.DBColumn
               columnDataSourceName.DBIsRequired = False
           End If
           columnrowcnt = DirectCast(Columns("rowcnt"), FENSALIXDataColumn)
           If columnrowcnt IsNot Nothing Then
               columnrowcnt.DataSourceColumnID = New Guid("8a48ab2a-9694-4ea0-9d31-005fa0ac903b")
               columnrowcnt.ColumnType = ColumnType.DBColumn
               columnrowcnt.DBIsRequired = False
           End If
           columnrowmodctr = DirectCast(Columns("rowmodctr"), FENSALIXDataColumn)
           If columnrowmodctr IsNot Nothing Then
               columnrowmodctr.DataSourceColumnID = New Guid("cc0c5b87-b7c9-45a7-8fb6-a8da2c54a7f3")
               columnrowmodctr.ColumnType = ColumnType.DBColumn
               columnrowmodctr.DBIsRequired = False
           End If
           columnUpdatedDate = DirectCast(Columns("UpdatedDate"), FENSALIXDataColumn)
           If columnUpdatedDate IsNot Nothing Then
               columnUpdatedDate.DataSourceColumnID = New Guid("7ad581ad-b861-4bb9-b2ca-38548aa47284")
               columnUpdatedDate.ColumnType = ColumnType.DBColumn
               columnUpdatedDate.DBIsRequired = False
           End If
           '[Insert partial 'InitVars()' Code Here]
           '[Insert custom code here, '[Insert partial 'InitVars()' Code Here]' is an XML comment so that you can write code anywhere above, but it will always be placed here. DO NOT ADD LEADING WHITE SPACE]
       End Sub

       ''' <summary>
       ''' Creates each column with its name, type and data source column ID, adds it to Columns,
       ''' then sets its column type and required flag. The constraint and InitVars come last
       ''' because both depend on the columns already being in this table.
       ''' </summary>
       Private Sub InitClass()
           'AUTO GENERATED CODE: DO NOT TOUCH!!!
           '[Insert Partial 'InitClass()' Code Here]
           '[Insert custom code here, '[Insert Partial 'InitClass()' Code Here]' is an XML comment so that you can write code anywhere above, but it will always be placed here. DO NOT ADD LEADING WHITE SPACE]
           CanRemoveColumnsNotNeeded = True
           columnDatabaseName = New FENSALIXDataColumn("DatabaseName", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("a478d5b9-b129-45cf-9cd3-ad7c9be5d7a4"))
           Columns.Add(columnDatabaseName)
           columnDatabaseName.ColumnType = ColumnType.DBColumn
           columnDatabaseName.DBIsRequired = False
           ' A DatabaseName longer than 128 characters is rejected by the standard DataColumn
           ' MaxLength check.
           columnDatabaseName.MaxLength = 128
           columnDataSourceID = New FENSALIXDataColumn("DataSourceID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("4b403a0b-0ddd-4e77-98eb-d73dedd257fb"))
           Columns.Add(columnDataSourceID)
           columnDataSourceID.ColumnType = ColumnType.DBColumn
           columnDataSourceID.DBIsRequired = True
           ' System.Data refuses a null DataSourceID, so every row needs one.
           columnDataSourceID.AllowDBNull = False
           columnDataSourceName = New FENSALIXDataColumn("DataSourceName", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("546a2a4b-72ea-44f2-a4f9-7863520a5c97"))
           Columns.Add(columnDataSourceName)
           columnDataSourceName.ColumnType = ColumnType.DBColumn
           columnDataSourceName.DBIsRequired = False
           ' DataSourceName has the same 128-character limit as DatabaseName.
           columnDataSourceName.MaxLength = 128
           ' rowcnt and rowmodctr are both stored as Integer, and the row reads them as Integer?.
           columnrowcnt = New FENSALIXDataColumn("rowcnt", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("8a48ab2a-9694-4ea0-9d31-005fa0ac903b"))
           Columns.Add(columnrowcnt)
           columnrowcnt.ColumnType = ColumnType.DBColumn
           columnrowcnt.DBIsRequired = False
           columnrowmodctr = New FENSALIXDataColumn("rowmodctr", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("cc0c5b87-b7c9-45a7-8fb6-a8da2c54a7f3"))
           Columns.Add(columnrowmodctr)
           columnrowmodctr.ColumnType = ColumnType.DBColumn
           columnrowmodctr.DBIsRequired = False
           columnUpdatedDate = New FENSALIXDataColumn("UpdatedDate", GetType(DateTime), Nothing, System.Data.MappingType.Element, New Guid("7ad581ad-b861-4bb9-b2ca-38548aa47284"))
           Columns.Add(columnUpdatedDate)
           columnUpdatedDate.ColumnType = ColumnType.DBColumn
           columnUpdatedDate.DBIsRequired = False

           ' The True argument makes DataSourceID the primary key. That enables Rows.Find in
           ' FindByDataSourceID and raises ConstraintException when a duplicate ID is added.
           Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_DataSource_Updates", New System.Data.DataColumn() {columnDataSourceID}, True))
           ' InitVars runs after every field has been set.
           InitVars()
       End Sub

       ''' <summary>
       ''' System.Data calls this for every row the table creates, so rows are always
       ''' FENSALIX_DataSource_UpdatesRow.
       ''' </summary>
       Protected Overrides Function NewRowFromBuilder(builder As System.Data.DataRowBuilder) As System.Data.DataRow
           Return New FENSALIX_DataSource_UpdatesRow(builder)
       End Function

       ''' <summary>
       ''' Returns Nothing when no row has that DataSourceID; DirectCast lets Nothing through
       ''' unchanged.
       ''' </summary>
       Public Function FindByDataSourceID(DataSourceID As Guid) As FENSALIX_DataSource_UpdatesRow
           Return DirectCast(Rows.Find(New Object() {DataSourceID}), FENSALIX_DataSource_UpdatesRow)
       End Function

   End Class

   '************************************************************************************************************************************************************************
   <System.Diagnostics.DebuggerStepThrough()>
<FENSALIXSpellCheckerFilteredIgnore("rowcnt")>
<FENSALIXSpellCheckerFilteredIgnore("rowmodctr")>
   Public Class FENSALIX_DataSource_UpdatesRow
       Inherits FENSALIXTypedDataRowBase(Of FENSALIX_DataSource_UpdatesDataTable)

       ''' <summary>
       ''' Built only through the table's NewRowFromBuilder, which supplies the builder.
       ''' </summary>
       Protected Friend Sub New(rb As System.Data.DataRowBuilder)
           MyBase.New(rb)
       End Sub

       '[Insert additional code here, '[Insert InstanceMethods Here]' is an XML comment so that you can write code anywhere above, but it will always be placed here. DO NOT ADD LEADING WHITESPACE]
       Public Property DatabaseName() As String
           Get
               ' Reads through the DatabaseNameColumn accessor, which re-resolves a cached column
               ' from another table, and then converts the value to String.
               Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.DatabaseNameColumn))
           End Get
           Set(Value As String)
               ' Every setter writes through FENSALIXDataSetLibrary.SetRowItemData instead of the
               ' row indexer.
               FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DatabaseNameColumn, Value)
           End Set
       End Property
       Public Property DataSourceID() As Guid?
           Get
               ' Typed Guid? although the column disallows null; DataSourceIDColumn returns its
               ' cached field unchanged.
               Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.DataSourceIDColumn))
           End Get
           Set(Value As Guid?)
               FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataSourceIDColumn, Value)
           End Set
       End Property
       Public Property DataSourceName() As String
           Get
               ' DataSourceNameColumn has no re-lookup, so this read uses whatever column
               ' InitClass or InitVars stored.
               Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.DataSourceNameColumn))
           End Get
           Set(Value As String)
               FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataSourceNameColumn, Value)
           End Set
       End Property
       Public Property rowcnt() As Integer?
           Get
               ' The Integer column value is converted to Integer? by FENSALIXDataTypeConverter.
               Return FENSALIXDataTypeConverter.Convert(Of Integer?)(GetItemData(Table.rowcntColumn))
           End Get
           Set(Value As Integer?)
               FENSALIXDataSetLibrary.SetRowItemData(Me, Table.rowcntColumn, Value)
           End Set
       End Property
       Public Property rowmodctr() As Integer?
           Get
               Return FENSALIXDataTypeConverter.Convert(Of Integer?)(GetItemData(Table.rowmodctrColumn))
           End Get
           Set(Value As Integer?)
               FENSALIXDataSetLibrary.SetRowItemData(Me, Table.rowmodctrColumn, Value)
           End Set
       End Property
       Public Property UpdatedDate() As DateTime?
           Get
               ' UpdatedDateColumn also returns its cached field directly; the stored DateTime is
               ' converted to DateTime?.
               Return FENSALIXDataTypeConverter.Convert(Of DateTime?)(GetItemData(Table.UpdatedDateColumn))
           End Get
           Set(Value As DateTime?)
               FENSALIXDataSetLibrary.SetRowItemData(Me, Table.UpdatedDateColumn, Value)
           End Set
       End Property
   End Class
