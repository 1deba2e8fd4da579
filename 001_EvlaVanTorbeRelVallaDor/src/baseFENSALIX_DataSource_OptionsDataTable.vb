' Defines the typed in-memory table for data source options and the typed row class that reads and
' writes it. The Friend constructor names the table and runs InitClass. InitClass creates seven
' columns, makes DataSourceID the primary key and then calls InitVars, which points the cached
' column fields back at this table's own column objects when they refer elsewhere. The column
' accessor properties give those cached fields to the row class. The row's properties convert
' stored values to nullable enums, strings, Guids and dates on read, and pass values to
' FENSALIXDataSetLibrary on write. FindByDataSourceID depends on the primary key that InitClass
' sets.
Imports Microsoft.VisualBasic
Imports System
''' <summary>
''' DebuggerStepThrough makes the debugger step over the members of this class rather than into
''' them.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()>
Public Class baseFENSALIX_DataSource_OptionsDataTable
	Inherits FENSALIXTypedDataTableBase(Of FENSALIX_DataSource_OptionsRow, FENSALIX_DataSource_OptionsDataTableAdapter)

       ''' <summary>
       ''' Cached column references, filled by InitClass and refreshed by InitVars or by the
       ''' accessor properties. Row reads and writes only reach the right data when these refer to
       ''' columns of this table.
       ''' </summary>
       Private columnCacheLevel As FENSALIXDataColumn
       Private columnCaption As FENSALIXDataColumn
       Private columnDataSourceAvailability As FENSALIXDataColumn
       Private columnDataSourceID As FENSALIXDataColumn
       Private columnDescriptiveText As FENSALIXDataColumn
       Private columnLastModifiedDate As FENSALIXDataColumn
       Private columnSnapshotFrequencyID As FENSALIXDataColumn

       ''' <summary>
       ''' Only forwards to the base handler, so column-change behaviour is whatever
       ''' FENSALIXTypedDataTableBase provides. Custom handling belongs below the base call.
       ''' </summary>
       Protected Overrides Sub OnColumnChanged(e As System.Data.DataColumnChangeEventArgs)
           'AUTO GENERATED CODE: DO NOT TOUCH!!!
           MyBase.OnColumnChanged(e)
           '[Insert partial 'OnColumnChanged(e as System.Data.DataColumnChangeEventArgs)' Code Here]
           '[Insert custom code here, '[Insert partial 'OnColumnChanged(e as System.Data.DataColumnChangeEventArgs)' Code Here]' is an XML comment so that you can write code anywhere above, but it will always be placed here. DO NOT ADD LEADING WHITE SPACE]
       End Sub

       ''' <summary>
       ''' Friend, so only code in the same assembly can build this table directly. InitClass must
       ''' run after the base constructor because it adds the columns and the key that every other
       ''' member uses.
       ''' </summary>
       Friend Sub New()
           MyBase.New("FENSALIX_DataSource_Options")
           InitClass()
       End Sub

       ''' <summary>
       ''' Returns a fixed identifier for this table's data source. The Guid is built anew on each
       ''' call, but every call yields the same value.
       ''' </summary>
       Public Overrides ReadOnly Property DataSourceID() As Guid
           Get
               Return New Guid("a0bc58d1-1a0e-4027-98f9-abcebbfc0011")
           End Get
       End Property

       ''' <summary>
       ''' Lazy accessor pattern used by most column properties. The cached field is reused while it
       ''' is attached to this table. When it is Nothing, or when its Table is another instance,
       ''' FindColumn("CacheLevel", True) is called and its result replaces the field.
       ''' </summary>
       Public ReadOnly Property CacheLevelColumn() As FENSALIXDataColumn
           Get
               If columnCacheLevel Is Nothing OrElse Not ReferenceEquals(columnCacheLevel.Table, Me) Then
                   columnCacheLevel = FindColumn("CacheLevel", True)
               End If
               Return columnCacheLevel
           End Get
       End Property
       Public ReadOnly Property CaptionColumn() As FENSALIXDataColumn
           Get
               If columnCaption Is Nothing OrElse Not ReferenceEquals(columnCaption.Table, Me) Then
                   columnCaption = FindColumn("Caption", True)
               End If
               Return columnCaption
           End Get
       End Property
       Public ReadOnly Property DataSourceAvailabilityColumn() As FENSALIXDataColumn
           Get
               If columnDataSourceAvailability Is Nothing OrElse Not ReferenceEquals(columnDataSourceAvailability.Table, Me) Then
                   columnDataSourceAvailability = FindColumn("DataSourceAvailability", True)
               End If
               Return columnDataSourceAvailability
           End Get
       End Property
       ''' <summary>
       ''' Unlike the other accessors, this one returns the field without checking which table owns
       ''' it, so it reflects only what InitClass or InitVars last assigned. The row's DataSourceID
       ''' property reads through it.
       ''' </summary>
       Public ReadOnly Property DataSourceIDColumn() As FENSALIXDataColumn
           Get
               Return columnDataSourceID
           End Get
       End Property
       Public ReadOnly Property DescriptiveTextColumn() As FENSALIXDataColumn
           Get
               If columnDescriptiveText Is Nothing OrElse Not ReferenceEquals(columnDescriptiveText.Table, Me) Then
                   columnDescriptiveText = FindColumn("DescriptiveText", True)
               End If
               Return columnDescriptiveText
           End Get
       End Property
       Public ReadOnly Property LastModifiedDateColumn() As FENSALIXDataColumn
           Get
               If columnLastModifiedDate Is Nothing OrElse Not ReferenceEquals(columnLastModifiedDate.Table, Me) Then
                   columnLastModifiedDate = FindColumn("LastModifiedDate", True)
               End If
               Return columnLastModifiedDate
           End Get
       End Property
       Public ReadOnly Property SnapshotFrequencyIDColumn() As FENSALIXDataColumn
           Get
               If columnSnapshotFrequencyID Is Nothing OrElse Not ReferenceEquals(columnSnapshotFrequencyID.Table, Me) Then
                   columnSnapshotFrequencyID = FindColumn("SnapshotFrequencyID", True)
               End If
               Return columnSnapshotFrequencyID
           End Get
       End Property

       ''' <summary>
       ''' Points every cached column field at the column of the same name in this table's Columns
       ''' collection, then reapplies that column's data source column ID, column type and required
       ''' flag. MaxLength and AllowDBNull, which InitClass sets, are not reapplied here.
       ''' </summary>
       Public Overrides Sub InitVars()
           'AUTO GENERATED CODE: DO NOT TOUCH!!!
           'If it runs twice because two derived tables share a datatable with the same base, InitVars has already run
           If ReferenceEquals(columnCacheLevel.Table, Me) Then Exit Sub
           ' The guard above exits when columnCacheLevel already belongs to this table. Because it
           ' reads columnCacheLevel.Table, that field must hold a column before InitVars runs.
           ' When InitClass calls InitVars, CacheLevel has just been added to this table, so the
           ' guard returns at once there. The rest of the body runs only when the field refers to
           ' another table.
           columnCacheLevel = DirectCast(Columns("CacheLevel"), FENSALIXDataColumn)
           ' The Columns indexer gives Nothing for a name that is not present, so each column is
           ' configured only if it exists. A missing column leaves its field Nothing, and its
           ' accessor then falls back to FindColumn.
           If columnCacheLevel IsNot Nothing Then
               ' This is the same data source column ID that InitClass gives CacheLevel, so the
               ' column keeps its identity after the field is reassigned.
               columnCacheLevel.DataSourceColumnID = New Guid("051cb42d-a7e6-4f90-9df0-e88f3968561b")
               columnCacheLevel.ColumnType = ColumnType.DBColumn
               columnCacheLevel.DBIsRequired = False
           End If
           columnCaption = DirectCast(Columns("Caption"), FENSALIXDataColumn)
           If columnCaption IsNot Nothing Then
               columnCaption.DataSourceColumnID = New Guid("0a0d2377-117f-43b4-ad52-7ee320c7f3dd")
               columnCaption.ColumnType = ColumnType.DBColumn
               columnCaption.DBIsRequired = False
           End If
           columnDataSourceAvailability = DirectCast(Columns("DataSourceAvailability"), FENSALIXDataColumn)
           If columnDataSourceAvailability IsNot Nothing Then
               columnDataSourceAvailability.DataSourceColumnID = New Guid("c2e059b1-6855-4d5d-8975-158b5fa66480")
               columnDataSourceAvailability.ColumnType = ColumnType.DBColumn
               columnDataSourceAvailability.DBIsRequired = False
           End If
           columnDataSourceID = DirectCast(Columns("DataSourceID"), FENSALIXDataColumn)
           If columnDataSourceID IsNot Nothing Then
               columnDataSourceID.DataSourceColumnID = New Guid("0c9f1e84-8251-41bc-9c13-7eadd9585725")
               columnDataSourceID.ColumnType = ColumnType.DBColumn
               ' DataSourceID is the only column marked as required, which matches its use as the
               ' primary key.
               columnDataSourceID.DBIsRequired = True
           End If
           columnDescriptiveText = DirectCast(Columns("DescriptiveText"), FENSALIXDataColumn)
           If columnDescriptiveText IsNot Nothing Then
               columnDescriptiveText.DataSourceColumnID = New Guid("5a3b473d-9bcc-4cec-87be-cc76fd35d020")
               columnDescriptiveText.ColumnType = ColumnType.DBColumn
               columnDescriptiveText.DBIsRequired = False
           End If
           columnLastModifiedDate = DirectCast(Columns("LastModifiedDate"), FENSALIXDataColumn)
           If columnLastModifiedDate IsNot Nothing Then
               columnLastModifiedDate.DataSourceColumnID = New Guid("d0da99d0-7fa8-4381-9bef-4d6d316cba4f")
               columnLastModifiedDate.ColumnType = ColumnType.DBColumn
               columnLastModifiedDate.DBIsRequired = False
           End If
           columnSnapshotFrequencyID = DirectCast(Columns("SnapshotFrequencyID"), FENSALIXDataColumn)
           If columnSnapshotFrequencyID IsNot Nothing Then
               columnSnapshotFrequencyID.DataSourceColumnID = New Guid("662ac05f-d3a0-4d1d-92bf-bc48359bd6e2")
               columnSnapshotFrequencyID.ColumnType = ColumnType.DBColumn
               columnSnapshotFrequencyID.DBIsRequired = False
           End If
           '[Insert partial 'InitVars()' Code Here]
           '[Insert custom code here, '[Insert partial 'InitVars()' Code Here]' is an XML comment so that you can write code anywhere above, but it will always be placed here. DO NOT ADD LEADING WHITE SPACE]
       End Sub

       ''' <summary>
       ''' Builds the schema. Each column is created with its name, .NET type and data source column
       ''' ID, added to Columns, and then given its column type and required flag. The order
       ''' matters: columns must be in Columns before the constraint names them, and the fields must
       ''' be set before InitVars reads columnCacheLevel.
       ''' </summary>
       Private Sub InitClass()
           'AUTO GENERATED CODE: DO NOT TOUCH!!!
           '[Insert Partial 'InitClass()' Code Here]
           '[Insert custom code here, '[Insert Partial 'InitClass()' Code Here]' is an XML comment so that you can write code anywhere above, but it will always be placed here. DO NOT ADD LEADING WHITE SPACE]
           CanRemoveColumnsNotNeeded = True
           ' CacheLevel is stored as Byte, while the row exposes it as CacheLevel?, converted in
           ' the row property.
           columnCacheLevel = New FENSALIXDataColumn("CacheLevel", GetType(Byte), Nothing, System.Data.MappingType.Element, New Guid("051cb42d-a7e6-4f90-9df0-e88f3968561b"))
           Columns.Add(columnCacheLevel)
           columnCacheLevel.ColumnType = ColumnType.DBColumn
           columnCacheLevel.DBIsRequired = False
           columnCaption = New FENSALIXDataColumn("Caption", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("0a0d2377-117f-43b4-ad52-7ee320c7f3dd"))
           Columns.Add(columnCaption)
           columnCaption.ColumnType = ColumnType.DBColumn
           columnCaption.DBIsRequired = False
           ' Standard DataColumn MaxLength: assigning a Caption longer than 128 characters is
           ' rejected.
           columnCaption.MaxLength = 128
           ' Stored as Integer; the row exposes it as DataToUse?.
           columnDataSourceAvailability = New FENSALIXDataColumn("DataSourceAvailability", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("c2e059b1-6855-4d5d-8975-158b5fa66480"))
           Columns.Add(columnDataSourceAvailability)
           columnDataSourceAvailability.ColumnType = ColumnType.DBColumn
           columnDataSourceAvailability.DBIsRequired = False
           columnDataSourceID = New FENSALIXDataColumn("DataSourceID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("0c9f1e84-8251-41bc-9c13-7eadd9585725"))
           Columns.Add(columnDataSourceID)
           columnDataSourceID.ColumnType = ColumnType.DBColumn
           columnDataSourceID.DBIsRequired = True
           ' With AllowDBNull False, System.Data rejects a row whose DataSourceID is null, so
           ' every row added needs this value.
           columnDataSourceID.AllowDBNull = False
           columnDescriptiveText = New FENSALIXDataColumn("DescriptiveText", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("5a3b473d-9bcc-4cec-87be-cc76fd35d020"))
           Columns.Add(columnDescriptiveText)
           columnDescriptiveText.ColumnType = ColumnType.DBColumn
           columnDescriptiveText.DBIsRequired = False
           columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(DateTime), Nothing, System.Data.MappingType.Element, New Guid("d0da99d0-7fa8-4381-9bef-4d6d316cba4f"))
           Columns.Add(columnLastModifiedDate)
           columnLastModifiedDate.ColumnType = ColumnType.DBColumn
           columnLastModifiedDate.DBIsRequired = False
           ' Stored as Integer; the row exposes it as SnapshotFrequency?.
           columnSnapshotFrequencyID = New FENSALIXDataColumn("SnapshotFrequencyID", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("662ac05f-d3a0-4d1d-92bf-bc48359bd6e2"))
           Columns.Add(columnSnapshotFrequencyID)
           columnSnapshotFrequencyID.ColumnType = ColumnType.DBColumn
           columnSnapshotFrequencyID.DBIsRequired = False

           ' The final True makes this unique constraint the table's primary key on DataSourceID,
           ' which Rows.Find in FindByDataSourceID requires. Adding a second row with an existing
           ' DataSourceID raises a ConstraintException.
           Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_DataSource_Options", New System.Data.DataColumn() {columnDataSourceID}, True))
           ' Runs last, so that all seven fields are set and attached to this table when InitVars
           ' checks them.
           InitVars()
       End Sub

       ''' <summary>
       ''' System.Data calls this whenever the table creates a row, so rows from NewRow and from
       ''' loading are FENSALIX_DataSource_OptionsRow instances.
       ''' </summary>
       Protected Overrides Function NewRowFromBuilder(builder As System.Data.DataRowBuilder) As System.Data.DataRow
           Return New FENSALIX_DataSource_OptionsRow(builder)
       End Function

       ''' <summary>
       ''' Looks up by the single-column primary key. Rows.Find returns Nothing when no row has that
       ''' ID, and DirectCast passes Nothing through, so callers must check the result.
       ''' </summary>
       Public Function FindByDataSourceID(DataSourceID As Guid) As FENSALIX_DataSource_OptionsRow
           Return DirectCast(Rows.Find(New Object() {DataSourceID}), FENSALIX_DataSource_OptionsRow)
       End Function

       '[Insert additional code here, '[Insert Shared Properties Here]' is an XML comment so that you can write code anywhere above, but it will always be placed here. DO NOT ADD LEADING WHITESPACE]
	Public Shared ReadOnly Property LinkFENSALIX_DataSource_OptionsToFENSALIX_DataSource() As Guid
           Get 'AUTO GENERATED CODE: DO NOT TOUCH!!!
               ' Fixed identifier exposed as a shared value, available without any table instance.
               Return New Guid("8a1eeae2-f3a2-4588-b044-b783200fb567")
           End Get
       End Property

       '[Insert additional code here, '[Insert InstanceProperties Here]' is an XML comment so that you can write code anywhere above, but it will always be placed here. DO NOT ADD LEADING WHITESPACE]
#Region "FENSALIX_DataSource_Options DESF"
#End Region
   End Class

   '************************************************************************************************************************************************************************
   <System.Diagnostics.DebuggerStepThrough()>
   Public Class FENSALIX_DataSource_OptionsRow
       Inherits FENSALIXTypedDataRowBase(Of FENSALIX_DataSource_OptionsDataTable)

       ''' <summary>
       ''' Reached through the table's NewRowFromBuilder; the builder ties the row to its table.
       ''' </summary>
       Protected Friend Sub New(rb As System.Data.DataRowBuilder)
           MyBase.New(rb)
       End Sub

       '[Insert additional code here, '[Insert InstanceMethods Here]' is an XML comment so that you can write code anywhere above, but it will always be placed here. DO NOT ADD LEADING WHITESPACE]
       Public Property CacheLevel() As CacheLevel?
           Get
               ' Reads the raw value through the CacheLevelColumn accessor, so a cached column
               ' that belongs to another table is resolved again first. The stored Byte is then
               ' converted to CacheLevel?.
               Return FENSALIXDataTypeConverter.Convert(Of CacheLevel?)(GetItemData(Table.CacheLevelColumn))
           End Get
           Set(Value As CacheLevel?)
               ' Writes go through FENSALIXDataSetLibrary.SetRowItemData rather than the row
               ' indexer; every setter below follows the same pattern.
               FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CacheLevelColumn, Value)
           End Set
       End Property
       Public Property Caption() As String
           Get
               Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.CaptionColumn))
           End Get
           Set(Value As String)
               FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CaptionColumn, Value)
           End Set
       End Property
       Public Property DataSourceAvailability() As DataToUse?
           Get
               ' The stored Integer is converted to DataToUse? by FENSALIXDataTypeConverter.
               Return FENSALIXDataTypeConverter.Convert(Of DataToUse?)(GetItemData(Table.DataSourceAvailabilityColumn))
           End Get
           Set(Value As DataToUse?)
               FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataSourceAvailabilityColumn, Value)
           End Set
       End Property
       Public Property DataSourceID() As Guid?
           Get
               ' Typed Guid? even though the column disallows null. The accessor used here returns
               ' the cached field with no re-lookup.
               Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.DataSourceIDColumn))
           End Get
           Set(Value As Guid?)
               FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataSourceIDColumn, Value)
           End Set
       End Property
       Public Property DescriptiveText() As String
           Get
               Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.DescriptiveTextColumn))
           End Get
           Set(Value As String)
               FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DescriptiveTextColumn, Value)
           End Set
       End Property
       Public Property LastModifiedDate() As DateTime?
           Get
               Return FENSALIXDataTypeConverter.Convert(Of DateTime?)(GetItemData(Table.LastModifiedDateColumn))
           End Get
           Set(Value As DateTime?)
               FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastModifiedDateColumn, Value)
           End Set
       End Property
       Public Property SnapshotFrequencyID() As SnapshotFrequency?
           Get
               ' The stored Integer is converted to SnapshotFrequency?.
               Return FENSALIXDataTypeConverter.Convert(Of SnapshotFrequency?)(GetItemData(Table.SnapshotFrequencyIDColumn))
           End Get
           Set(Value As SnapshotFrequency?)
               FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SnapshotFrequencyIDColumn, Value)
           End Set
       End Property
   End Class
