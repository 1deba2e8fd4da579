''' <summary>
''' Defines a typed table of Teams event attendee rows, together with its row class and an adapter
''' that adds nothing of its own, all built on the FENSALIX typed base types. The constructor gives
''' the base the table name and calls InitClass. InitClass reuses any column already present under
''' each name or creates it, adds a primary key on AzureADTeamsEventAttendeeID and then calls
''' InitVars. InitVars re-binds the cached column fields when they no longer belong to this table.
''' The row properties read and write values through the table's column accessors.
''' </summary>
<Global.System.Diagnostics.DebuggerStepThrough()> _
Public Class baseFENSALIX_AzureADTeamsEventAttendeeDataTable
  Inherits FENSALIXTypedDataTableBase(Of FENSALIX_AzureADTeamsEventAttendeeRow, FENSALIX_AzureADTeamsEventAttendeeDataTableAdapter)

  ''' <summary>
  ''' InitClass fills these column fields and InitVars can replace them. Only EmailAddressColumn and
  ''' LastModifiedDateColumn look their column up again when it is read.
  ''' </summary>
  Private columnAzureADTeamsEventAttendeeID As FENSALIXDataColumn
  Private columnDataSourceID As FENSALIXDataColumn
  Private columnEmailAddress As FENSALIXDataColumn
  Private columnEventRowPrimaryKeyValue As FENSALIXDataColumn
  Private columnLastModifiedDate As FENSALIXDataColumn
  Private columnName As FENSALIXDataColumn
  Private columnRowPrimaryKeyValue As FENSALIXDataColumn
  Private columnSendingStatusID As FENSALIXDataColumn

  Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
    MyBase.OnColumnChanged(e)
  End Sub

  Friend Sub New()
    MyBase.New("FENSALIX_AzureADTeamsEventAttendee")
    Me.InitClass()
  End Sub

  ''' <summary>
  ''' Fixed metadata id of this table's data source. A new Guid is parsed on each read, and every
  ''' read returns the same value.
  ''' </summary>
  Public Overrides ReadOnly Property DataSourceID As System.Guid
    Get
      Return New System.Guid("62155c63-3f51-4ed4-b206-f09689a5f7e2")
    End Get
  End Property

  ''' <summary>
  ''' Returns the cached field as it is, with none of the lookup that EmailAddressColumn does.
  ''' </summary>
  Public ReadOnly Property AzureADTeamsEventAttendeeIDColumn() As FENSALIXDataColumn
    Get
      Return Me.columnAzureADTeamsEventAttendeeID
    End Get
  End Property

  Public ReadOnly Property DataSourceIDColumn() As FENSALIXDataColumn
    Get
      Return Me.columnDataSourceID
    End Get
  End Property

  ''' <summary>
  ''' When the field is empty or points at a column of another table, FindColumn is called again by
  ''' name with True, unlike the False used in InitClass, and the result is stored.
  ''' </summary>
  Public ReadOnly Property EmailAddressColumn() As FENSALIXDataColumn
    Get
      If Me.columnEmailAddress Is Nothing OrElse Me.columnEmailAddress.Table IsNot Me Then Me.columnEmailAddress = FindColumn("EmailAddress", True)
      Return Me.columnEmailAddress
    End Get
  End Property

  Public ReadOnly Property EventRowPrimaryKeyValueColumn() As FENSALIXDataColumn
    Get
      Return Me.columnEventRowPrimaryKeyValue
    End Get
  End Property

  ''' <summary>
  ''' Uses the same lookup as EmailAddressColumn, for LastModifiedDate.
  ''' </summary>
  Public ReadOnly Property LastModifiedDateColumn() As FENSALIXDataColumn
    Get
      If Me.columnLastModifiedDate Is Nothing OrElse Me.columnLastModifiedDate.Table IsNot Me Then Me.columnLastModifiedDate = FindColumn("LastModifiedDate", True)
      Return Me.columnLastModifiedDate
    End Get
  End Property

  Public ReadOnly Property NameColumn() As FENSALIXDataColumn
    Get
      Return Me.columnName
    End Get
  End Property

  Public ReadOnly Property RowPrimaryKeyValueColumn() As FENSALIXDataColumn
    Get
      Return Me.columnRowPrimaryKeyValue
    End Get
  End Property

  Public ReadOnly Property SendingStatusIDColumn() As FENSALIXDataColumn
    Get
      Return Me.columnSendingStatusID
    End Get
  End Property

  ''' <summary>
  ''' Only the key column field is tested. When it belongs to another table, all eight fields are
  ''' read again from Columns by name. Each column that is found gets its metadata id, DB column
  ''' type and required flag; a missing name leaves its field Nothing.
  ''' </summary>
  Public Overrides Sub InitVars()
    If Me.columnAzureADTeamsEventAttendeeID.Table IsNot Me Then
      Me.columnAzureADTeamsEventAttendeeID = DirectCast(Me.Columns("AzureADTeamsEventAttendeeID"), FENSALIXDataColumn)
      If Not (Me.columnAzureADTeamsEventAttendeeID Is Nothing) Then
        ' This is the same id InitClass gives the column when it creates it, so the metadata is
        ' the same whichever path supplied the column.
        Me.columnAzureADTeamsEventAttendeeID.DataSourceColumnID = New System.Guid("0a511144-ab22-40cb-8488-47d5227507e7")
        Me.columnAzureADTeamsEventAttendeeID.ColumnType = ColumnType.DBColumn
        ' CType(1, Boolean?) gives True and marks the column required. The 0 used for
        ' EmailAddress, LastModifiedDate and Name gives False.
        Me.columnAzureADTeamsEventAttendeeID.DBIsRequired = CType(1, Boolean?)
      End If
      Me.columnDataSourceID = DirectCast(Me.Columns("DataSourceID"), FENSALIXDataColumn)
      If Not (Me.columnDataSourceID Is Nothing) Then
        Me.columnDataSourceID.DataSourceColumnID = New System.Guid("ffcfcc9b-679b-4364-91e6-2b6b2df94830")
        Me.columnDataSourceID.ColumnType = ColumnType.DBColumn
        Me.columnDataSourceID.DBIsRequired = CType(1, Boolean?)
      End If
      Me.columnEmailAddress = DirectCast(Me.Columns("EmailAddress"), FENSALIXDataColumn)
      If Not (Me.columnEmailAddress Is Nothing) Then
        Me.columnEmailAddress.DataSourceColumnID = New System.Guid("be5a7c68-c89f-4b07-ab9c-82275825b957")
        Me.columnEmailAddress.ColumnType = ColumnType.DBColumn
        Me.columnEmailAddress.DBIsRequired = CType(0, Boolean?)
      End If
      Me.columnEventRowPrimaryKeyValue = DirectCast(Me.Columns("EventRowPrimaryKeyValue"), FENSALIXDataColumn)
      If Not (Me.columnEventRowPrimaryKeyValue Is Nothing) Then
        Me.columnEventRowPrimaryKeyValue.DataSourceColumnID = New System.Guid("c2d84e2c-a71e-41d2-9843-47d98dc07db3")
        Me.columnEventRowPrimaryKeyValue.ColumnType = ColumnType.DBColumn
        Me.columnEventRowPrimaryKeyValue.DBIsRequired = CType(1, Boolean?)
      End If
      Me.columnLastModifiedDate = DirectCast(Me.Columns("LastModifiedDate"), FENSALIXDataColumn)
      If Not (Me.columnLastModifiedDate Is Nothing) Then
        Me.columnLastModifiedDate.DataSourceColumnID = New System.Guid("26e6699a-c1ee-4370-b142-fdb9ecfd7c7f")
        Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
        Me.columnLastModifiedDate.DBIsRequired = CType(0, Boolean?)
      End If
      Me.columnName = DirectCast(Me.Columns("Name"), FENSALIXDataColumn)
      If Not (Me.columnName Is Nothing) Then
        Me.columnName.DataSourceColumnID = New System.Guid("ec2774ed-9922-4455-a5e7-c0d2fe783e7c")
        Me.columnName.ColumnType = ColumnType.DBColumn
        Me.columnName.DBIsRequired = CType(0, Boolean?)
      End If
      Me.columnRowPrimaryKeyValue = DirectCast(Me.Columns("RowPrimaryKeyValue"), FENSALIXDataColumn)
      If Not (Me.columnRowPrimaryKeyValue Is Nothing) Then
        Me.columnRowPrimaryKeyValue.DataSourceColumnID = New System.Guid("30526ed1-75a5-49a0-b17e-96f2d19204aa")
        Me.columnRowPrimaryKeyValue.ColumnType = ColumnType.DBColumn
        Me.columnRowPrimaryKeyValue.DBIsRequired = CType(1, Boolean?)
      End If
      Me.columnSendingStatusID = DirectCast(Me.Columns("SendingStatusID"), FENSALIXDataColumn)
      If Not (Me.columnSendingStatusID Is Nothing) Then
        Me.columnSendingStatusID.DataSourceColumnID = New System.Guid("18ab1d85-4224-4f38-8abc-ef28274ace07")
        Me.columnSendingStatusID.ColumnType = ColumnType.DBColumn
        Me.columnSendingStatusID.DBIsRequired = CType(1, Boolean?)
      End If
    End If
  End Sub

  ''' <summary>
  ''' Builds the schema. For each column, FindColumn with False first looks for an existing column
  ''' of that name. Only when none is found does it create one with its CLR type, metadata id, DB
  ''' column type and required flag. Every string column also gets a MaxLength of 100.
  ''' </summary>
  Private Sub InitClass()
    ' Lets the base class drop columns that aren't needed. A dropped System.Data column no longer
    ' reports this table as its Table, which is the case the two re-looking accessors handle.
    Me.CanRemoveColumnsNotNeeded = True
    Me.columnAzureADTeamsEventAttendeeID = FindColumn("AzureADTeamsEventAttendeeID", False)
    If (Me.columnAzureADTeamsEventAttendeeID Is Nothing) Then
      ' The Guid column type is what FindByAzureADTeamsEventAttendeeID passes as the key value.
      Me.columnAzureADTeamsEventAttendeeID = New FENSALIXDataColumn("AzureADTeamsEventAttendeeID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("0a511144-ab22-40cb-8488-47d5227507e7"))
      Me.Columns.Add(Me.columnAzureADTeamsEventAttendeeID)
      Me.columnAzureADTeamsEventAttendeeID.ColumnType = ColumnType.DBColumn
      Me.columnAzureADTeamsEventAttendeeID.DBIsRequired = CType(1, Boolean?)
      ' Only the key column is made non-nullable here, to match the primary key built from it
      ' below.
      Me.columnAzureADTeamsEventAttendeeID.AllowDBNull = False
    End If
    Me.columnDataSourceID = FindColumn("DataSourceID", False)
    If (Me.columnDataSourceID Is Nothing) Then
      Me.columnDataSourceID = New FENSALIXDataColumn("DataSourceID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("ffcfcc9b-679b-4364-91e6-2b6b2df94830"))
      Me.Columns.Add(Me.columnDataSourceID)
      Me.columnDataSourceID.ColumnType = ColumnType.DBColumn
      Me.columnDataSourceID.DBIsRequired = CType(1, Boolean?)
    End If
    Me.columnEmailAddress = FindColumn("EmailAddress", False)
    If (Me.columnEmailAddress Is Nothing) Then
      Me.columnEmailAddress = New FENSALIXDataColumn("EmailAddress", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("be5a7c68-c89f-4b07-ab9c-82275825b957"))
      Me.Columns.Add(Me.columnEmailAddress)
      Me.columnEmailAddress.ColumnType = ColumnType.DBColumn
      Me.columnEmailAddress.DBIsRequired = CType(0, Boolean?)
      ' The string columns EmailAddress, EventRowPrimaryKeyValue, Name and RowPrimaryKeyValue are
      ' all capped at 100 characters. The Guid, DateTime and Int32 columns have no length.
      Me.columnEmailAddress.MaxLength = 100
    End If
    Me.columnEventRowPrimaryKeyValue = FindColumn("EventRowPrimaryKeyValue", False)
    If (Me.columnEventRowPrimaryKeyValue Is Nothing) Then
      Me.columnEventRowPrimaryKeyValue = New FENSALIXDataColumn("EventRowPrimaryKeyValue", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("c2d84e2c-a71e-41d2-9843-47d98dc07db3"))
      Me.Columns.Add(Me.columnEventRowPrimaryKeyValue)
      Me.columnEventRowPrimaryKeyValue.ColumnType = ColumnType.DBColumn
      Me.columnEventRowPrimaryKeyValue.DBIsRequired = CType(1, Boolean?)
      Me.columnEventRowPrimaryKeyValue.MaxLength = 100
    End If
    Me.columnLastModifiedDate = FindColumn("LastModifiedDate", False)
    If (Me.columnLastModifiedDate Is Nothing) Then
      Me.columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("26e6699a-c1ee-4370-b142-fdb9ecfd7c7f"))
      Me.Columns.Add(Me.columnLastModifiedDate)
      Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
      Me.columnLastModifiedDate.DBIsRequired = CType(0, Boolean?)
    End If
    Me.columnName = FindColumn("Name", False)
    If (Me.columnName Is Nothing) Then
      Me.columnName = New FENSALIXDataColumn("Name", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("ec2774ed-9922-4455-a5e7-c0d2fe783e7c"))
      Me.Columns.Add(Me.columnName)
      Me.columnName.ColumnType = ColumnType.DBColumn
      Me.columnName.DBIsRequired = CType(0, Boolean?)
      Me.columnName.MaxLength = 100
    End If
    Me.columnRowPrimaryKeyValue = FindColumn("RowPrimaryKeyValue", False)
    If (Me.columnRowPrimaryKeyValue Is Nothing) Then
      Me.columnRowPrimaryKeyValue = New FENSALIXDataColumn("RowPrimaryKeyValue", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("30526ed1-75a5-49a0-b17e-96f2d19204aa"))
      Me.Columns.Add(Me.columnRowPrimaryKeyValue)
      Me.columnRowPrimaryKeyValue.ColumnType = ColumnType.DBColumn
      Me.columnRowPrimaryKeyValue.DBIsRequired = CType(1, Boolean?)
      Me.columnRowPrimaryKeyValue.MaxLength = 100
    End If
    Me.columnSendingStatusID = FindColumn("SendingStatusID", False)
    If (Me.columnSendingStatusID Is Nothing) Then
      ' Int32 column for the sending status. Its required flag is set, but AllowDBNull is left at
      ' its default.
      Me.columnSendingStatusID = New FENSALIXDataColumn("SendingStatusID", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New System.Guid("18ab1d85-4224-4f38-8abc-ef28274ace07"))
      Me.Columns.Add(Me.columnSendingStatusID)
      Me.columnSendingStatusID.ColumnType = ColumnType.DBColumn
      Me.columnSendingStatusID.DBIsRequired = CType(1, Boolean?)
    End If
    ' The True argument makes this the table's primary key, which Rows.Find depends on. Adding a
    ' second row with the same attendee id raises a constraint error.
    Me.Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_AzureADTeamsEventAttendee", New System.Data.DataColumn() {Me.columnAzureADTeamsEventAttendeeID}, True))
    ' Runs last, after every field is set. When the key column was created here its Table is this
    ' table, so InitVars skips its re-binding block.
    Me.InitVars()
  End Sub

  ''' <summary>
  ''' Makes every row the table creates a FENSALIX_AzureADTeamsEventAttendeeRow, which the
  ''' DirectCast in FindByAzureADTeamsEventAttendeeID relies on.
  ''' </summary>
  Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
    Return New FENSALIX_AzureADTeamsEventAttendeeRow(builder)
  End Function

  ''' <summary>
  ''' Looks a row up by the primary key set in InitClass. Rows.Find returns Nothing when no row has
  ''' that id.
  ''' </summary>
  Public Function FindByAzureADTeamsEventAttendeeID(ByVal AzureADTeamsEventAttendeeID As System.Guid) As FENSALIX_AzureADTeamsEventAttendeeRow
    Return DirectCast(Me.Rows.Find(New Object() {AzureADTeamsEventAttendeeID}), FENSALIX_AzureADTeamsEventAttendeeRow)
  End Function

  ''' <summary>
  ''' Fixed id of the link from this table to the data source table. Like DataSourceID, it parses a
  ''' new Guid on each read.
  ''' </summary>
  Public Shared ReadOnly Property LinkFENSALIX_AzureADTeamsEventAttendeeToFENSALIX_DataSource As System.Guid
    Get
      Return New System.Guid("3669d42a-7162-4dc0-94d1-cdd1d63272ff")
    End Get
  End Property

End Class


''' <summary>
''' Each property maps to one of the table's eight columns. A getter fetches the item with
''' GetItemData and converts it with FENSALIXDataTypeConverter to the property type. A setter passes
''' the row, the column and the value to FENSALIXDataSetLibrary.SetRowItemData.
''' </summary>
<Global.System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_AzureADTeamsEventAttendeeRow
  Inherits FENSALIXTypedDataRowBase(Of FENSALIX_AzureADTeamsEventAttendeeDataTable)

  ''' <summary>
  ''' Receives the DataRowBuilder that System.Data passes to NewRowFromBuilder.
  ''' </summary>
  Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
    MyBase.New(rb)
  End Sub

  ''' <summary>
  ''' Exposed as Nullable(Of Guid) even though InitClass creates the column with AllowDBNull False.
  ''' </summary>
  Public Property AzureADTeamsEventAttendeeID As System.Nullable(Of System.Guid)
    Get
      ' Goes through the table's column accessor instead of a cached column, so it reads whatever
      ' column that accessor currently returns.
      Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Me.Table.AzureADTeamsEventAttendeeIDColumn))
    End Get
    Set(value As System.Nullable(Of System.Guid))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.AzureADTeamsEventAttendeeIDColumn, value)
    End Set
  End Property

  Public Property DataSourceID As System.Nullable(Of System.Guid)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Me.Table.DataSourceIDColumn))
    End Get
    Set(value As System.Nullable(Of System.Guid))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceIDColumn, value)
    End Set
  End Property

  ''' <summary>
  ''' Goes through EmailAddressColumn, which looks the column up again when its field is stale, so
  ''' this property still works after the column set changes.
  ''' </summary>
  Public Property EmailAddress As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.EmailAddressColumn))
    End Get
    Set(value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.EmailAddressColumn, value)
    End Set
  End Property

  Public Property EventRowPrimaryKeyValue As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.EventRowPrimaryKeyValueColumn))
    End Get
    Set(value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.EventRowPrimaryKeyValueColumn, value)
    End Set
  End Property

  ''' <summary>
  ''' Reads through LastModifiedDateColumn, which does the same lookup again as EmailAddressColumn.
  ''' </summary>
  Public Property LastModifiedDate As System.Nullable(Of System.DateTime)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.DateTime))(GetItemData(Me.Table.LastModifiedDateColumn))
    End Get
    Set(value As System.Nullable(Of System.DateTime))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedDateColumn, value)
    End Set
  End Property

  Public Property Name As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.NameColumn))
    End Get
    Set(value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.NameColumn, value)
    End Set
  End Property

  Public Property RowPrimaryKeyValue As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.RowPrimaryKeyValueColumn))
    End Get
    Set(value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.RowPrimaryKeyValueColumn, value)
    End Set
  End Property

  ''' <summary>
  ''' Stored as Int32 and returned as Nullable(Of Int32).
  ''' </summary>
  Public Property SendingStatusID As System.Nullable(Of System.Int32)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Int32))(GetItemData(Me.Table.SendingStatusIDColumn))
    End Get
    Set(value As System.Nullable(Of System.Int32))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SendingStatusIDColumn, value)
    End Set
  End Property

End Class

''' <summary>
''' Adapter type named in the base table's generic argument. It adds no members, so all its loading
''' and deleting comes from DataAccess.FENSALIXDataTableAdapter.
''' </summary>
Public Class FENSALIX_AzureADTeamsEventAttendeeDataTableAdapter
  Inherits DataAccess.FENSALIXDataTableAdapter

End Class
