' Defines a typed table and row pair for records that link a screen to an alternate data source,
' with seven columns for IDs, captions, names and a last-modified date. Construction runs
' InitClass, which creates and registers every column, sets the key constraint and then calls
' InitVars. InitVars rebinds the cached column fields by name once they no longer belong to this
' table. The row class reads and writes each value through the table's column properties, so every
' access goes through the column objects the table currently holds.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

<System.Diagnostics.DebuggerStepThrough>
Public Class baseFENSALIX_Screen_AlternateDataSourceDataTable
  Inherits FENSALIXTypedDataTableBase(Of FENSALIX_Screen_AlternateDataSourceRow, FENSALIXDataTableAdapter)

  ''' <summary>
  ''' These fields cache the column objects. Most column properties return them directly, while the
  ''' LastModifiedDate and ScreenCaption properties look their column up again by name when needed.
  ''' </summary>
  Private columnDataSourceCaption As FENSALIXDataColumn
  Private columnDataSourceID As FENSALIXDataColumn
  Private columnLastModifiedDate As FENSALIXDataColumn
  Private columnScreenAlternateDataSourceID As FENSALIXDataColumn
  Private columnScreenCaption As FENSALIXDataColumn
  Private columnScreenID As FENSALIXDataColumn
  Private columnScreenName As FENSALIXDataColumn

  Protected Overrides Sub OnColumnChanged(e As System.Data.DataColumnChangeEventArgs)
    MyBase.OnColumnChanged(e)
  End Sub

  ''' <summary>
  ''' Only code in the same assembly can construct this table. The base constructor receives the
  ''' underlying table name, and InitClass then builds the columns before any caller can use the
  ''' instance.
  ''' </summary>
  Friend Sub New()
    MyBase.New("CCC_Screen_AlternateDataSource")
    InitClass()
  End Sub

  ''' <summary>
  ''' Each call builds a new Guid from the same fixed text, so results compare equal by value but
  ''' are never the same object.
  ''' </summary>
  Public Overrides ReadOnly Property DataSourceID As Guid
    Get
      Return New Guid("f1202afe-8af9-4539-a921-aecb0723f25d")
    End Get
  End Property

  Public ReadOnly Property DataSourceCaptionColumn As FENSALIXDataColumn
    Get
      Return columnDataSourceCaption
    End Get
  End Property

  Public ReadOnly Property DataSourceIDColumn As FENSALIXDataColumn
    Get
      Return columnDataSourceID
    End Get
  End Property

  Public ReadOnly Property LastModifiedDateColumn As FENSALIXDataColumn
    Get
      ' A cached column that is Nothing or attached to another table is replaced by a name lookup.
      ' This keeps the property valid after the column set has been rebuilt or the field has been
      ' detached.
      If columnLastModifiedDate Is Nothing OrElse columnLastModifiedDate.Table IsNot Me Then
        columnLastModifiedDate = FindColumn("LastModifiedDate", True)
      End If
      Return columnLastModifiedDate
    End Get
  End Property

  Public ReadOnly Property ScreenAlternateDataSourceIDColumn As FENSALIXDataColumn
    Get
      Return columnScreenAlternateDataSourceID
    End Get
  End Property

  Public ReadOnly Property ScreenCaptionColumn As FENSALIXDataColumn
    Get
      If columnScreenCaption Is Nothing OrElse columnScreenCaption.Table IsNot Me Then
        columnScreenCaption = FindColumn("ScreenCaption", True)
      End If
      Return columnScreenCaption
    End Get
  End Property

  Public ReadOnly Property ScreenIDColumn As FENSALIXDataColumn
    Get
      Return columnScreenID
    End Get
  End Property

  Public ReadOnly Property ScreenNameColumn As FENSALIXDataColumn
    Get
      Return columnScreenName
    End Get
  End Property

  ''' <summary>
  ''' Rebinds all seven fields from the current column collection and reapplies the same data source
  ''' column IDs, column types and required flags that InitClass sets. Callers rely on this after
  ''' the table's columns have been replaced.
  ''' </summary>
  Public Overrides Sub InitVars()
    ' Only the first field is tested, and it stands in for all seven. When DataSourceCaption
    ' already belongs to this table, the whole rebinding is skipped.
    If columnDataSourceCaption.Table IsNot Me Then
      ' A name that is missing from Columns gives Nothing here, so that field stays Nothing and
      ' its metadata block is skipped rather than failing.
      columnDataSourceCaption = DirectCast(Columns("DataSourceCaption"), FENSALIXDataColumn)
      If columnDataSourceCaption IsNot Nothing Then
        columnDataSourceCaption.DataSourceColumnID = New Guid("e3170500-daf0-4d0c-8f47-901d4de6d919")
        columnDataSourceCaption.ColumnType = ColumnType.DBColumn
        columnDataSourceCaption.DBIsRequired = False
      End If
      columnDataSourceID = DirectCast(Columns("DataSourceID"), FENSALIXDataColumn)
      If columnDataSourceID IsNot Nothing Then
        columnDataSourceID.DataSourceColumnID = New Guid("0aab2dfe-8917-46a4-b817-44bbff0f4a56")
        columnDataSourceID.ColumnType = ColumnType.DBColumn
        columnDataSourceID.DBIsRequired = True
      End If
      columnLastModifiedDate = DirectCast(Columns("LastModifiedDate"), FENSALIXDataColumn)
      If columnLastModifiedDate IsNot Nothing Then
        columnLastModifiedDate.DataSourceColumnID = New Guid("2b1b3166-50a1-4013-b60a-047ce21c1ee0")
        columnLastModifiedDate.ColumnType = ColumnType.DBColumn
        columnLastModifiedDate.DBIsRequired = False
      End If
      columnScreenAlternateDataSourceID = DirectCast(Columns("ScreenAlternateDataSourceID"), FENSALIXDataColumn)
      If columnScreenAlternateDataSourceID IsNot Nothing Then
        columnScreenAlternateDataSourceID.DataSourceColumnID = New Guid("03a6d3fb-2792-4a83-a548-652c196bd840")
        columnScreenAlternateDataSourceID.ColumnType = ColumnType.DBColumn
        columnScreenAlternateDataSourceID.DBIsRequired = True
      End If
      columnScreenCaption = DirectCast(Columns("ScreenCaption"), FENSALIXDataColumn)
      If columnScreenCaption IsNot Nothing Then
        columnScreenCaption.DataSourceColumnID = New Guid("3f25e2e9-06ab-4544-b9b6-5c230fc8ec63")
        columnScreenCaption.ColumnType = ColumnType.DBColumn
        columnScreenCaption.DBIsRequired = False
      End If
      columnScreenID = DirectCast(Columns("ScreenID"), FENSALIXDataColumn)
      If columnScreenID IsNot Nothing Then
        columnScreenID.DataSourceColumnID = New Guid("3c500420-c9f8-42f6-a730-b4daf8a280f4")
        columnScreenID.ColumnType = ColumnType.DBColumn
        columnScreenID.DBIsRequired = True
      End If
      columnScreenName = DirectCast(Columns("ScreenName"), FENSALIXDataColumn)
      If columnScreenName IsNot Nothing Then
        columnScreenName.DataSourceColumnID = New Guid("c17a8935-fec8-4cd3-9005-4a3d94e9b2fe")
        columnScreenName.ColumnType = ColumnType.DBColumn
        columnScreenName.DBIsRequired = False
      End If
    End If
  End Sub

  ''' <summary>
  ''' Order matters. Columns must be added before their metadata is set, and before the key
  ''' constraint that refers to one of them is created.
  ''' </summary>
  Private Sub InitClass()
    CanRemoveColumnsNotNeeded = True
    columnDataSourceCaption = New FENSALIXDataColumn("DataSourceCaption", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("e3170500-daf0-4d0c-8f47-901d4de6d919"))
    Columns.Add(columnDataSourceCaption)
    columnDataSourceCaption.ColumnType = ColumnType.DBColumn
    columnDataSourceCaption.DBIsRequired = False
    ' ADO.NET enforces MaxLength on assignment. A 129-character caption is rejected with an
    ' exception, while 128 characters are accepted.
    columnDataSourceCaption.MaxLength = 128
    columnDataSourceID = New FENSALIXDataColumn("DataSourceID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("0aab2dfe-8917-46a4-b817-44bbff0f4a56"))
    Columns.Add(columnDataSourceID)
    columnDataSourceID.ColumnType = ColumnType.DBColumn
    columnDataSourceID.DBIsRequired = True
    columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(DateTime), Nothing, System.Data.MappingType.Element, New Guid("2b1b3166-50a1-4013-b60a-047ce21c1ee0"))
    Columns.Add(columnLastModifiedDate)
    columnLastModifiedDate.ColumnType = ColumnType.DBColumn
    columnLastModifiedDate.DBIsRequired = False
    columnScreenAlternateDataSourceID = New FENSALIXDataColumn("ScreenAlternateDataSourceID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("03a6d3fb-2792-4a83-a548-652c196bd840"))
    Columns.Add(columnScreenAlternateDataSourceID)
    columnScreenAlternateDataSourceID.ColumnType = ColumnType.DBColumn
    columnScreenAlternateDataSourceID.DBIsRequired = True
    ' Only the key column refuses DBNull at the DataTable level. DBIsRequired is a separate flag,
    ' so DataSourceID and ScreenID still accept nulls in memory.
    columnScreenAlternateDataSourceID.AllowDBNull = False
    columnScreenCaption = New FENSALIXDataColumn("ScreenCaption", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("3f25e2e9-06ab-4544-b9b6-5c230fc8ec63"))
    Columns.Add(columnScreenCaption)
    columnScreenCaption.ColumnType = ColumnType.DBColumn
    columnScreenCaption.DBIsRequired = False
    columnScreenCaption.MaxLength = 100
    columnScreenID = New FENSALIXDataColumn("ScreenID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("3c500420-c9f8-42f6-a730-b4daf8a280f4"))
    Columns.Add(columnScreenID)
    columnScreenID.ColumnType = ColumnType.DBColumn
    columnScreenID.DBIsRequired = True
    columnScreenName = New FENSALIXDataColumn("ScreenName", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("c17a8935-fec8-4cd3-9005-4a3d94e9b2fe"))
    Columns.Add(columnScreenName)
    columnScreenName.ColumnType = ColumnType.DBColumn
    columnScreenName.DBIsRequired = False
    columnScreenName.MaxLength = 100
    ' Passing True makes this unique constraint the table's primary key, which Rows.Find in
    ' FindByScreenAlternateDataSourceID depends on.
    Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_Screen_AlternateDataSource", New System.Data.DataColumn() {columnScreenAlternateDataSourceID}, True))
    ' At this point every field already belongs to this table, so InitVars skips its rebinding
    ' block during construction.
    InitVars()
  End Sub

  ''' <summary>
  ''' ADO.NET calls this for every new row, so all rows in this table are created as
  ''' FENSALIX_Screen_AlternateDataSourceRow.
  ''' </summary>
  Protected Overrides Function NewRowFromBuilder(builder As System.Data.DataRowBuilder) As System.Data.DataRow
    Return New FENSALIX_Screen_AlternateDataSourceRow(builder)
  End Function

  ''' <summary>
  ''' Looks up the row by primary key and returns Nothing when no row in memory has that key. It
  ''' does not load anything from the store.
  ''' </summary>
  Public Function FindByScreenAlternateDataSourceID(ScreenAlternateDataSourceID As Guid) As FENSALIX_Screen_AlternateDataSourceRow
    Return DirectCast(Rows.Find(New Object() {ScreenAlternateDataSourceID}), FENSALIX_Screen_AlternateDataSourceRow)
  End Function

  ''' <summary>
  ''' This is a fixed identifier for a link, exposed as a shared property so callers can use it
  ''' without a table instance.
  ''' </summary>
  Public Shared ReadOnly Property LinkFENSALIX_Screen_AlternateDataSourceToFENSALIX_Screen As Guid
    Get
      Return New Guid("c62c8c62-2dbb-4654-82b0-db5e4dae312a")
    End Get
  End Property

End Class

''' <summary>
''' Getters read the stored item through GetItemData and convert it to the property type, and
''' setters write through SetRowItemData. Each access fetches the column from Table's properties, so
''' the table's lookup by name applies here too.
''' </summary>
<System.Diagnostics.DebuggerStepThrough>
Public Class FENSALIX_Screen_AlternateDataSourceRow
  Inherits FENSALIXTypedDataRowBase(Of FENSALIX_Screen_AlternateDataSourceDataTable)

  Protected Friend Sub New(rb As System.Data.DataRowBuilder)
    MyBase.New(rb)
  End Sub

  Public Property DataSourceCaption As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.DataSourceCaptionColumn))
    End Get
    Set(value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataSourceCaptionColumn, value)
    End Set
  End Property

  Public Property DataSourceID As Guid?
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.DataSourceIDColumn))
    End Get
    Set(value As Guid?)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataSourceIDColumn, value)
    End Set
  End Property

  Public Property LastModifiedDate As DateTime?
    Get
      Return FENSALIXDataTypeConverter.Convert(Of DateTime?)(GetItemData(Table.LastModifiedDateColumn))
    End Get
    Set(value As DateTime?)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastModifiedDateColumn, value)
    End Set
  End Property

  Public Property ScreenAlternateDataSourceID As Guid?
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.ScreenAlternateDataSourceIDColumn))
    End Get
    Set(value As Guid?)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ScreenAlternateDataSourceIDColumn, value)
    End Set
  End Property

  Public Property ScreenCaption As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ScreenCaptionColumn))
    End Get
    Set(value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ScreenCaptionColumn, value)
    End Set
  End Property

  Public Property ScreenID As Guid?
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.ScreenIDColumn))
    End Get
    Set(value As Guid?)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ScreenIDColumn, value)
    End Set
  End Property

  Public Property ScreenName As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ScreenNameColumn))
    End Get
    Set(value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ScreenNameColumn, value)
    End Set
  End Property

End Class
