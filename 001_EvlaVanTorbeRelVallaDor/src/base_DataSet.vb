' Describes one read-only permissions source as a typed table and a typed row over the FENSALIX
' data layer. The table's constructor calls InitClass, which builds the eleven columns with their
' GUIDs, kinds, required flags and string lengths, and then calls InitVars. InitVars rebinds the
' cached column fields from the live Columns collection when the ActionName field no longer
' belongs to this table. Each typed row property reads and writes through the table's column
' accessors, so the row works only after those fields or lookups resolve to this table's columns.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess
''' <summary>
''' Typed table for the FENSALIX_vPermissions source. Each column keeps a fixed GUID that
''' InitClass and InitVars must both assign identically. If the two places disagree, the column
''' ends up with the InitVars value after a rebind.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseFENSALIX_vPermissionsDataTable
  Inherits FENSALIXTypedDataTableBase(Of FENSALIX_vPermissionsRow, FENSALIXDataTableAdapter)
  ''' <summary>
  ''' Cached column references that the typed accessors and the row properties use. InitClass sets
  ''' them, InitVars rebinds them, and the DataSource, IsAllowed, ObjectCaption and ScreenName
  ''' getters re-resolve theirs by name on demand.
  ''' </summary>
  Private columnActionName As FENSALIXDataColumn
  Private columnDataSource As FENSALIXDataColumn
  Private columnDataSourceID As FENSALIXDataColumn
  Private columnIsAllowed As FENSALIXDataColumn
  Private columnObjectCaption As FENSALIXDataColumn
  Private columnObjectName As FENSALIXDataColumn
  Private columnObjectType As FENSALIXDataColumn
  Private columnPermissionObjectActionID As FENSALIXDataColumn
  Private columnScreenID As FENSALIXDataColumn
  Private columnScreenName As FENSALIXDataColumn
  Private columnUserName As FENSALIXDataColumn
  ''' <summary>
  ''' Override point that adds nothing yet. It passes each change straight to the base so its
  ''' column-change handling still runs.
  ''' </summary>
  Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
    MyBase.OnColumnChanged(e)
  End Sub
  ''' <summary>
  ''' Friend, so only code in this assembly can construct the table. The string names the source it
  ''' maps, and InitClass must run here so the column fields are set before any accessor is read.
  ''' </summary>
  Friend Sub New()
    MyBase.New("FENSALIX_vPermissions")
    InitClass()
  End Sub
  ''' <summary>
  ''' Parses the fixed identifier of this data source on each call. Every instance of the type
  ''' reports the same value.
  ''' </summary>
  Public Overrides ReadOnly Property DataSourceID() As System.Guid
    Get
      Return New System.Guid("8625240e-625b-4ad2-b425-9472bd3512db")
    End Get
  End Property
  ''' <summary>
  ''' Returns the cached field as is, with no re-resolution. It depends on InitClass having set the
  ''' field or InitVars having rebound it to this table.
  ''' </summary>
  Public ReadOnly Property ActionNameColumn() As FENSALIXDataColumn
    Get
      Return columnActionName
    End Get
  End Property
  Public ReadOnly Property DataSourceColumn() As FENSALIXDataColumn
    Get
      ' Re-resolves by name when the field is empty or points at a column owned by another table.
      ' For example, after InitVars skipped a missing column, the next read asks FindColumn again
      ' instead of returning Nothing.
      If columnDataSource Is Nothing OrElse Not columnDataSource.Table Is Me Then
        columnDataSource = Me.FindColumn("DataSource", True)
      End If
      Return columnDataSource
    End Get
  End Property
  Public ReadOnly Property DataSourceIDColumn() As FENSALIXDataColumn
    Get
      Return columnDataSourceID
    End Get
  End Property
  Public ReadOnly Property IsAllowedColumn() As FENSALIXDataColumn
    Get
      If columnIsAllowed Is Nothing OrElse Not columnIsAllowed.Table Is Me Then
        columnIsAllowed = Me.FindColumn("IsAllowed", True)
      End If
      Return columnIsAllowed
    End Get
  End Property
  Public ReadOnly Property ObjectCaptionColumn() As FENSALIXDataColumn
    Get
      If columnObjectCaption Is Nothing OrElse Not columnObjectCaption.Table Is Me Then
        columnObjectCaption = Me.FindColumn("ObjectCaption", True)
      End If
      Return columnObjectCaption
    End Get
  End Property
  Public ReadOnly Property ObjectNameColumn() As FENSALIXDataColumn
    Get
      Return columnObjectName
    End Get
  End Property
  Public ReadOnly Property ObjectTypeColumn() As FENSALIXDataColumn
    Get
      Return columnObjectType
    End Get
  End Property
  Public ReadOnly Property PermissionObjectActionIDColumn() As FENSALIXDataColumn
    Get
      Return columnPermissionObjectActionID
    End Get
  End Property
  Public ReadOnly Property ScreenIDColumn() As FENSALIXDataColumn
    Get
      Return columnScreenID
    End Get
  End Property
  Public ReadOnly Property ScreenNameColumn() As FENSALIXDataColumn
    Get
      If columnScreenName Is Nothing OrElse Not columnScreenName.Table Is Me Then
        columnScreenName = Me.FindColumn("ScreenName", True)
      End If
      Return columnScreenName
    End Get
  End Property
  Public ReadOnly Property UserNameColumn() As FENSALIXDataColumn
    Get
      Return columnUserName
    End Get
  End Property
  ''' <summary>
  ''' Rebinds every column field from Me.Columns by name and reapplies its source GUID, column kind
  ''' and required flag. MaxLength is not reapplied here, so a rebound column keeps whatever length
  ''' it already carries.
  ''' </summary>
  Public Overrides Sub InitVars()
    ' ActionName serves as the marker for the whole set. Called from InitClass, the field already
    ' belongs to Me, so the block is skipped. Only when the field points at another table's column
    ' does the full rebind run.
    If Not columnActionName.Table Is Me Then
      columnActionName = CType(Me.Columns("ActionName"), FENSALIXDataColumn)
      ' A column can be absent from Me.Columns, for example when unneeded columns were removed.
      ' The field then stays Nothing and its settings are skipped, not failed.
      If Not columnActionName Is Nothing Then
        ' The same GUID as in InitClass, so a rebound column keeps the identity it was created
        ' with.
        columnActionName.DataSourceColumnID = New System.Guid("eba41c71-2cad-4bbb-a555-dfba46c25639")
        columnActionName.ColumnType = ColumnType.DBColumn
        columnActionName.DBIsRequired = True
      End If
      columnDataSource = CType(Me.Columns("DataSource"), FENSALIXDataColumn)
      If Not columnDataSource Is Nothing Then
        columnDataSource.DataSourceColumnID = New System.Guid("62fdb507-0626-4b7c-96b5-4f56188bd762")
        columnDataSource.ColumnType = ColumnType.DBColumn
        columnDataSource.DBIsRequired = False
      End If
      columnDataSourceID = CType(Me.Columns("DataSourceID"), FENSALIXDataColumn)
      If Not columnDataSourceID Is Nothing Then
        columnDataSourceID.DataSourceColumnID = New System.Guid("d43ef985-7e72-4a7f-b289-577bc3395424")
        columnDataSourceID.ColumnType = ColumnType.DBColumn
        columnDataSourceID.DBIsRequired = True
      End If
      columnIsAllowed = CType(Me.Columns("IsAllowed"), FENSALIXDataColumn)
      If Not columnIsAllowed Is Nothing Then
        columnIsAllowed.DataSourceColumnID = New System.Guid("536d15ac-e161-4bd4-bb53-fc69fb06d552")
        columnIsAllowed.ColumnType = ColumnType.DBColumn
        columnIsAllowed.DBIsRequired = False
      End If
      columnObjectCaption = CType(Me.Columns("ObjectCaption"), FENSALIXDataColumn)
      If Not columnObjectCaption Is Nothing Then
        columnObjectCaption.DataSourceColumnID = New System.Guid("a7572498-5905-46b1-b347-c1d2d1239b13")
        columnObjectCaption.ColumnType = ColumnType.DBColumn
        columnObjectCaption.DBIsRequired = False
      End If
      columnObjectName = CType(Me.Columns("ObjectName"), FENSALIXDataColumn)
      If Not columnObjectName Is Nothing Then
        columnObjectName.DataSourceColumnID = New System.Guid("3282cb3f-1080-49e6-ad79-2da584119ef6")
        columnObjectName.ColumnType = ColumnType.DBColumn
        columnObjectName.DBIsRequired = True
      End If
      columnObjectType = CType(Me.Columns("ObjectType"), FENSALIXDataColumn)
      If Not columnObjectType Is Nothing Then
        columnObjectType.DataSourceColumnID = New System.Guid("a31fee35-9f9a-4ccf-a67e-50269c775243")
        columnObjectType.ColumnType = ColumnType.DBColumn
        columnObjectType.DBIsRequired = True
      End If
      columnPermissionObjectActionID = CType(Me.Columns("PermissionObjectActionID"), FENSALIXDataColumn)
      If Not columnPermissionObjectActionID Is Nothing Then
        columnPermissionObjectActionID.DataSourceColumnID = New System.Guid("a2ffb9f8-479a-468f-b9b9-c554b3934b2b")
        columnPermissionObjectActionID.ColumnType = ColumnType.DBColumn
        columnPermissionObjectActionID.DBIsRequired = True
      End If
      columnScreenID = CType(Me.Columns("ScreenID"), FENSALIXDataColumn)
      If Not columnScreenID Is Nothing Then
        columnScreenID.DataSourceColumnID = New System.Guid("95ca81c6-f6d3-451b-b364-76354a899ba6")
        columnScreenID.ColumnType = ColumnType.DBColumn
        columnScreenID.DBIsRequired = True
      End If
      columnScreenName = CType(Me.Columns("ScreenName"), FENSALIXDataColumn)
      If Not columnScreenName Is Nothing Then
        columnScreenName.DataSourceColumnID = New System.Guid("4f6cc628-7343-42e4-88d9-5eb3702ce15d")
        columnScreenName.ColumnType = ColumnType.DBColumn
        columnScreenName.DBIsRequired = False
      End If
      columnUserName = CType(Me.Columns("UserName"), FENSALIXDataColumn)
      If Not columnUserName Is Nothing Then
        columnUserName.DataSourceColumnID = New System.Guid("5c922ea8-a9b4-4b59-8d76-8278ee260ef4")
        columnUserName.ColumnType = ColumnType.DBColumn
        columnUserName.DBIsRequired = True
      End If
    End If
  End Sub
  ''' <summary>
  ''' Creates each column in a fixed sequence: construct it with its name, .NET type, mapping and
  ''' GUID, add it to Columns, then set its kind, required flag and any length. It finishes by
  ''' calling InitVars.
  ''' </summary>
  Private Sub InitClass()
    ' Lets the base drop columns a query does not need. This is why InitVars and the lazy getters
    ' allow for a column that is no longer present.
    CanRemoveColumnsNotNeeded = True
    ' The third argument is Nothing and MappingType.Element is used, so the column is a plain
    ' stored element. The GUID is the column's fixed source identity.
    columnActionName = New FENSALIXDataColumn("ActionName", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("eba41c71-2cad-4bbb-a555-dfba46c25639"))
    Me.Columns.Add(columnActionName)
    columnActionName.ColumnType = ColumnType.DBColumn
    columnActionName.DBIsRequired = True
    ' Caps the text at 50 characters. This length exists only on columns built here.
    columnActionName.MaxLength = 50
    columnDataSource = New FENSALIXDataColumn("DataSource", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("62fdb507-0626-4b7c-96b5-4f56188bd762"))
    Me.Columns.Add(columnDataSource)
    columnDataSource.ColumnType = ColumnType.DBColumn
    columnDataSource.DBIsRequired = False
    columnDataSource.MaxLength = 128
    ' Guid and Boolean columns get no MaxLength, because a length limit applies only to the string
    ' columns.
    columnDataSourceID = New FENSALIXDataColumn("DataSourceID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("d43ef985-7e72-4a7f-b289-577bc3395424"))
    Me.Columns.Add(columnDataSourceID)
    columnDataSourceID.ColumnType = ColumnType.DBColumn
    columnDataSourceID.DBIsRequired = True
    columnIsAllowed = New FENSALIXDataColumn("IsAllowed", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("536d15ac-e161-4bd4-bb53-fc69fb06d552"))
    Me.Columns.Add(columnIsAllowed)
    columnIsAllowed.ColumnType = ColumnType.DBColumn
    columnIsAllowed.DBIsRequired = False
    columnObjectCaption = New FENSALIXDataColumn("ObjectCaption", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("a7572498-5905-46b1-b347-c1d2d1239b13"))
    Me.Columns.Add(columnObjectCaption)
    columnObjectCaption.ColumnType = ColumnType.DBColumn
    columnObjectCaption.DBIsRequired = False
    columnObjectCaption.MaxLength = 437
    columnObjectName = New FENSALIXDataColumn("ObjectName", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("3282cb3f-1080-49e6-ad79-2da584119ef6"))
    Me.Columns.Add(columnObjectName)
    columnObjectName.ColumnType = ColumnType.DBColumn
    columnObjectName.DBIsRequired = True
    columnObjectName.MaxLength = 128
    columnObjectType = New FENSALIXDataColumn("ObjectType", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("a31fee35-9f9a-4ccf-a67e-50269c775243"))
    Me.Columns.Add(columnObjectType)
    columnObjectType.ColumnType = ColumnType.DBColumn
    columnObjectType.DBIsRequired = True
    columnObjectType.MaxLength = 20
    columnPermissionObjectActionID = New FENSALIXDataColumn("PermissionObjectActionID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("a2ffb9f8-479a-468f-b9b9-c554b3934b2b"))
    Me.Columns.Add(columnPermissionObjectActionID)
    columnPermissionObjectActionID.ColumnType = ColumnType.DBColumn
    columnPermissionObjectActionID.DBIsRequired = True
    columnScreenID = New FENSALIXDataColumn("ScreenID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("95ca81c6-f6d3-451b-b364-76354a899ba6"))
    Me.Columns.Add(columnScreenID)
    columnScreenID.ColumnType = ColumnType.DBColumn
    columnScreenID.DBIsRequired = True
    columnScreenName = New FENSALIXDataColumn("ScreenName", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("4f6cc628-7343-42e4-88d9-5eb3702ce15d"))
    Me.Columns.Add(columnScreenName)
    columnScreenName.ColumnType = ColumnType.DBColumn
    columnScreenName.DBIsRequired = False
    columnScreenName.MaxLength = 100
    columnUserName = New FENSALIXDataColumn("UserName", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("5c922ea8-a9b4-4b59-8d76-8278ee260ef4"))
    Me.Columns.Add(columnUserName)
    columnUserName.ColumnType = ColumnType.DBColumn
    columnUserName.DBIsRequired = True
    columnUserName.MaxLength = 50
    ' Runs after every column is added and owned by Me. The ActionName check in InitVars is
    ' therefore false on this path, and InitVars changes nothing during construction.
    Me.InitVars()
  End Sub
  ''' <summary>
  ''' Rows created by this table are FENSALIX_vPermissionsRow instances, which the typed row
  ''' properties expect.
  ''' </summary>
  Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
    ' Supplies the typed row class whenever the table creates a row, including rows created by
    ' loads, so the typed properties can be used on every row this table holds.
    Return New FENSALIX_vPermissionsRow(builder)
  End Function
  ''' <summary>
  ''' Fixed link identifier between this source and FENSALIX_SystemUser. It is Shared, so it needs
  ''' no table instance.
  ''' </summary>
  Public Shared ReadOnly Property LinkFENSALIX_vPermissionsToFENSALIX_SystemUser() As System.Guid
    Get
      ' Shared, so callers can read the link identifier to FENSALIX_SystemUser without a table
      ' instance. It is parsed fresh on each call.
      Return New System.Guid("d220cabe-1563-46a6-9ab4-84ff2ddca175")
    End Get
  End Property
End Class
''' <summary>
''' Typed row. Each property reads through FENSALIXDataTypeConverter and writes through
''' FENSALIXDataSetLibrary.SetRowItemData rather than the raw item indexer.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_vPermissionsRow
  Inherits FENSALIXTypedDataRowBase(Of FENSALIX_vPermissionsDataTable)
  ''' <summary>
  ''' Protected Friend, so rows come from the table through NewRowFromBuilder and not from outside
  ''' code.
  ''' </summary>
  Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
    MyBase.New(rb)
  End Sub
  Public Property ActionName() As String
    Get
      ' Reads the raw item through GetItemData and converts it to String. Me.Table is the typed
      ' table from the generic base, which gives direct access to the column accessors.
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ActionNameColumn))
    End Get
    Set(ByVal value As String)
      ' Writes through the shared library helper and not the raw indexer, so any handling that
      ' helper applies to every typed row applies here too.
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ActionNameColumn, value)
    End Set
  End Property
  Public Property DataSource() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.DataSourceColumn))
    End Get
    Set(ByVal value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceColumn, value)
    End Set
  End Property
  ''' <summary>
  ''' Typed as Nullable(Of Guid), so the property can return Nothing when the converter yields no
  ''' value. Callers must test HasValue before they use Value.
  ''' </summary>
  Public Property DataSourceID() As System.Nullable(Of System.Guid)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(Me.GetItemData(Me.Table.DataSourceIDColumn))
    End Get
    Set(ByVal value As System.Nullable(Of System.Guid))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceIDColumn, value)
    End Set
  End Property
  ''' <summary>
  ''' IsAllowed is not marked DBIsRequired, so it is typed Nullable(Of Boolean) and can come back as
  ''' Nothing, not just True or False.
  ''' </summary>
  Public Property IsAllowed() As System.Nullable(Of Boolean)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsAllowedColumn))
    End Get
    Set(ByVal value As System.Nullable(Of Boolean))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsAllowedColumn, value)
    End Set
  End Property
  Public Property ObjectCaption() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ObjectCaptionColumn))
    End Get
    Set(ByVal value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ObjectCaptionColumn, value)
    End Set
  End Property
  Public Property ObjectName() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ObjectNameColumn))
    End Get
    Set(ByVal value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ObjectNameColumn, value)
    End Set
  End Property
  Public Property ObjectType() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ObjectTypeColumn))
    End Get
    Set(ByVal value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ObjectTypeColumn, value)
    End Set
  End Property
  ''' <summary>
  ''' PermissionObjectActionID is marked DBIsRequired, yet it is still typed Nullable, so the
  ''' property itself enforces nothing.
  ''' </summary>
  Public Property PermissionObjectActionID() As System.Nullable(Of System.Guid)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(Me.GetItemData(Me.Table.PermissionObjectActionIDColumn))
    End Get
    Set(ByVal value As System.Nullable(Of System.Guid))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.PermissionObjectActionIDColumn, value)
    End Set
  End Property
  Public Property ScreenID() As System.Nullable(Of System.Guid)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(Me.GetItemData(Me.Table.ScreenIDColumn))
    End Get
    Set(ByVal value As System.Nullable(Of System.Guid))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ScreenIDColumn, value)
    End Set
  End Property
  Public Property ScreenName() As String
    Get
      ' ScreenNameColumn re-resolves by name, so this getter still reaches the right column after
      ' the table's columns have been rebuilt.
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ScreenNameColumn))
    End Get
    Set(ByVal value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ScreenNameColumn, value)
    End Set
  End Property
  Public Property UserName() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.UserNameColumn))
    End Get
    Set(ByVal value As String)
      ' As with the other setters, the value reaches the row only through SetRowItemData, which
      ' places it in this table's UserName column.
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.UserNameColumn, value)
    End Set
  End Property
End Class
