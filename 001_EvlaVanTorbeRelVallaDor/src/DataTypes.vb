''' <summary>
''' Defines typed tables and rows for two record sets. The first table builds five columns for
''' action-log row values, makes ActionLogRowValueID the primary key, and gives the row class typed
''' properties that read through FENSALIXDataTypeConverter and write through FENSALIXDataSetLibrary.
''' FENSALIX_ActionWithFilterDataTable sets both flags True on new rows and offers shared existence
''' checks that build a factory table, filter a view by one ID and test the DLookup result. It also
''' builds filtered, sorted lookups for its ActionDataUpdateID and DataViewID columns and passes
''' every other column to the base class.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()>
Public Class baseFENSALIX_ActionLogRowValueDataTable
  Inherits FENSALIXTypedDataTableBase(Of FENSALIX_ActionLogRowValueRow, VallaDor.DataAccess.FENSALIXDataTableAdapter)

  ''' <summary>
  ''' InitClass creates these column fields and adds them to Columns; InitVars rebinds them by name
  ''' when the table's columns have been replaced.
  ''' </summary>
  Private columnActionLogRowID As FENSALIXDataColumn
  Private columnActionLogRowValueID As FENSALIXDataColumn
  Private columnDBColumnName As FENSALIXDataColumn
  Private columnNewValue As FENSALIXDataColumn
  Private columnOldValue As FENSALIXDataColumn

  ''' <summary>
  ''' Adds nothing to the base handling; any per-column reaction to a change would go after the base
  ''' call.
  ''' </summary>
  Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
    MyBase.OnColumnChanged(e)
  End Sub

  Friend Sub New()
    ' The name passed here is the table name; InitClass must run after the base constructor so
    ' that Columns exists.
    MyBase.New("FENSALIX_ActionLogRowValue")
    Me.InitClass()
  End Sub

  Public Overrides ReadOnly Property DataSourceID() As Guid
    Get
      ' A fixed identifier; every call builds the same Guid from the same literal.
      Return New System.Guid("9f9015ff-12e0-4504-bf2a-deab089e98e6")
    End Get
  End Property

  ''' <summary>
  ''' Unlike NewValueColumn and OldValueColumn, the first three column properties return the field
  ''' as it stands, without checking which table owns it.
  ''' </summary>
  Public ReadOnly Property ActionLogRowIDColumn() As FENSALIXDataColumn
    Get
      Return Me.columnActionLogRowID
    End Get
  End Property

  Public ReadOnly Property ActionLogRowValueIDColumn() As FENSALIXDataColumn
    Get
      Return Me.columnActionLogRowValueID
    End Get
  End Property

  Public ReadOnly Property DBColumnNameColumn() As FENSALIXDataColumn
    Get
      Return Me.columnDBColumnName
    End Get
  End Property

  Public ReadOnly Property NewValueColumn() As FENSALIXDataColumn
    Get
      ' The field is looked up again by name when it is Nothing or is owned by another table. A
      ' column that has been removed has a Table other than Me, so removal also triggers the
      ' lookup.
      If Me.columnNewValue Is Nothing OrElse Me.columnNewValue.Table IsNot Me Then
        Me.columnNewValue = MyBase.FindColumn("NewValue", True)
      End If
      Return Me.columnNewValue
    End Get
  End Property

  Public ReadOnly Property OldValueColumn() As FENSALIXDataColumn
    Get
      If Me.columnOldValue Is Nothing OrElse Me.columnOldValue.Table IsNot Me Then
        Me.columnOldValue = MyBase.FindColumn("OldValue", True)
      End If
      Return Me.columnOldValue
    End Get
  End Property

  Public Overrides Sub InitVars()
    ' The ActionLogRowID field alone decides whether all five fields are rebound. When InitClass
    ' calls this, that column was just added to this table, so the check is False and nothing
    ' runs.
    If Me.columnActionLogRowID.Table IsNot Me Then
      ' A name missing from Columns leaves the field Nothing, and the If below then skips the
      ' metadata for that column.
      Me.columnActionLogRowID = CType(Columns("ActionLogRowID"), FENSALIXDataColumn)
      If Me.columnActionLogRowID IsNot Nothing Then
        ' These identifiers and flags repeat the values InitClass gives each column, so a rebound
        ' column carries the same metadata; change both places together.
        Me.columnActionLogRowID.DataSourceColumnID = Guid.Parse("dfe959d1-ebbf-48d5-89b9-9c231b05a317")
        Me.columnActionLogRowID.ColumnType = ColumnType.DBColumn
        Me.columnActionLogRowID.DBIsRequired = True
      End If
      Me.columnActionLogRowValueID = CType(Columns("ActionLogRowValueID"), FENSALIXDataColumn)
      If Me.columnActionLogRowValueID IsNot Nothing Then
        Me.columnActionLogRowValueID.DataSourceColumnID = Guid.Parse("69703f27-943f-4c53-9ff9-7ff5efd9b852")
        Me.columnActionLogRowValueID.ColumnType = ColumnType.DBColumn
        Me.columnActionLogRowValueID.DBIsRequired = True
      End If
      Me.columnDBColumnName = CType(Columns("DBColumnName"), FENSALIXDataColumn)
      If Me.columnDBColumnName IsNot Nothing Then
        Me.columnDBColumnName.DataSourceColumnID = Guid.Parse("cf347769-1d1f-49e0-aafe-af4354cf0a9c")
        Me.columnDBColumnName.ColumnType = ColumnType.DBColumn
        Me.columnDBColumnName.DBIsRequired = True
      End If
      Me.columnNewValue = CType(Columns("NewValue"), FENSALIXDataColumn)
      If Me.columnNewValue IsNot Nothing Then
        Me.columnNewValue.DataSourceColumnID = Guid.Parse("1875adbb-0a56-4b2d-9324-d194cf41c4a5")
        Me.columnNewValue.ColumnType = ColumnType.DBColumn
        ' NewValue and OldValue are the only optional columns, so either one may hold no value in
        ' a row.
        Me.columnNewValue.DBIsRequired = False
      End If
      Me.columnOldValue = CType(Columns("OldValue"), FENSALIXDataColumn)
      If Me.columnOldValue IsNot Nothing Then
        Me.columnOldValue.DataSourceColumnID = Guid.Parse("d122269d-5742-4256-aaad-d0dec277c38e")
        Me.columnOldValue.ColumnType = ColumnType.DBColumn
        Me.columnOldValue.DBIsRequired = False
      End If
    End If
  End Sub

  Private Sub InitClass()
    Me.CanRemoveColumnsNotNeeded = True
    ' Each column gets a name, a data type, Nothing as its third argument, element mapping and the
    ' same Guid that InitVars applies to it.
    Me.columnActionLogRowID = New FENSALIXDataColumn("ActionLogRowID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("dfe959d1-ebbf-48d5-89b9-9c231b05a317"))
    Me.Columns.Add(Me.columnActionLogRowID)
    Me.columnActionLogRowID.ColumnType = ColumnType.DBColumn
    Me.columnActionLogRowID.DBIsRequired = True
    Me.columnActionLogRowValueID = New FENSALIXDataColumn("ActionLogRowValueID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("69703f27-943f-4c53-9ff9-7ff5efd9b852"))
    Me.Columns.Add(Me.columnActionLogRowValueID)
    Me.columnActionLogRowValueID.ColumnType = ColumnType.DBColumn
    Me.columnActionLogRowValueID.DBIsRequired = True
    ' Only the key column also refuses DBNull in memory. ActionLogRowID and DBColumnName are
    ' marked DBIsRequired but still accept DBNull in the DataTable.
    Me.columnActionLogRowValueID.AllowDBNull = False
    Me.columnDBColumnName = New FENSALIXDataColumn("DBColumnName", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("cf347769-1d1f-49e0-aafe-af4354cf0a9c"))
    Me.Columns.Add(Me.columnDBColumnName)
    Me.columnDBColumnName.ColumnType = ColumnType.DBColumn
    Me.columnDBColumnName.DBIsRequired = True
    ' Length limits: 128 characters for DBColumnName and 1000 each for NewValue and OldValue.
    Me.columnDBColumnName.MaxLength = 128
    Me.columnNewValue = New FENSALIXDataColumn("NewValue", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("1875adbb-0a56-4b2d-9324-d194cf41c4a5"))
    Me.Columns.Add(Me.columnNewValue)
    Me.columnNewValue.ColumnType = ColumnType.DBColumn
    Me.columnNewValue.DBIsRequired = False
    Me.columnNewValue.MaxLength = 1000
    Me.columnOldValue = New FENSALIXDataColumn("OldValue", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("d122269d-5742-4256-aaad-d0dec277c38e"))
    Me.Columns.Add(Me.columnOldValue)
    Me.columnOldValue.ColumnType = ColumnType.DBColumn
    Me.columnOldValue.DBIsRequired = False
    Me.columnOldValue.MaxLength = 1000
    ' Passing True makes this constraint the table's primary key. Rows.Find in
    ' FindByActionLogRowValueID depends on that key.
    Me.Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_ActionLogRowValue", New System.Data.DataColumn() {Me.columnActionLogRowValueID}, True))
    ' Runs after all columns are attached, so here it finds the fields already bound and does
    ' nothing.
    Me.InitVars()
  End Sub

  Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
    ' Makes every row this table creates a FENSALIX_ActionLogRowValueRow, which the typed getters
    ' and the Find cast rely on.
    Return CType(New FENSALIX_ActionLogRowValueRow(builder), System.Data.DataRow)
  End Function

  Public Function FindByActionLogRowValueID(ByVal ActionLogRowValueID As System.Guid) As FENSALIX_ActionLogRowValueRow
    ' The key array has one element because the key is the single ActionLogRowValueID column. Find
    ' returns Nothing when no row matches, and the cast passes Nothing through.
    Return CType(Me.Rows.Find(New Object() {ActionLogRowValueID}), FENSALIX_ActionLogRowValueRow)
  End Function

  Public Shared ReadOnly Property LinkFENSALIX_ActionLogRowValueToFENSALIX_ActionLogRow() As Guid
    Get
      ' A fixed identifier for the link from this table to the ActionLogRow table.
      Return New System.Guid("c92dbd03-7f37-4d1b-b0e8-33d10e96b050")
    End Get
  End Property

End Class

''' <summary>
''' Typed row. Each getter converts the stored item through FENSALIXDataTypeConverter, and each
''' setter writes through SetRowItemData.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()>
Public Class FENSALIX_ActionLogRowValueRow
  Inherits FENSALIXTypedDataRowBase(Of FENSALIX_ActionLogRowValueDataTable)

  Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
    MyBase.New(rb)
  End Sub

  Public Property ActionLogRowID() As System.Nullable(Of System.Guid)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(Me.GetItemData(Me.Table.ActionLogRowIDColumn))
    End Get
    Set(ByVal value As System.Nullable(Of System.Guid))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ActionLogRowIDColumn, value)
    End Set
  End Property

  Public Property ActionLogRowValueID() As System.Nullable(Of System.Guid)
    Get
      ' Exposed as Nullable even though the column itself refuses DBNull.
      Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(Me.GetItemData(Me.Table.ActionLogRowValueIDColumn))
    End Get
    Set(ByVal value As System.Nullable(Of System.Guid))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ActionLogRowValueIDColumn, value)
    End Set
  End Property

  Public Property DBColumnName() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.DBColumnNameColumn))
    End Get
    Set(ByVal value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DBColumnNameColumn, value)
    End Set
  End Property

  Public Property NewValue() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.NewValueColumn))
    End Get
    Set(ByVal value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.NewValueColumn, value)
    End Set
  End Property

  Public Property OldValue() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.OldValueColumn))
    End Get
    Set(ByVal value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.OldValueColumn, value)
    End Set
  End Property

End Class

''' <summary>
''' Hand-written subclass of the generated base table; it adds row defaults, existence checks and
''' lookups.
''' </summary>
Public Class FENSALIX_ActionWithFilterDataTable
  Inherits baseFENSALIX_ActionWithFilterDataTable


  ''' <summary>
  ''' The empty obsolete constructor makes direct construction raise a compiler warning that points
  ''' callers to FENSALIXObjectFactory.
  ''' </summary>
  <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
  Public Sub New()
  End Sub

  ''' <summary>
  ''' The Boolean is never read. It only gives a different signature that callers can use without
  ''' the obsolete warning.
  ''' </summary>
  Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
  End Sub


  Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
    ' Passes the command text to the base class unchanged.
    MyBase.JustBuiltSelectCommandText(CommandText)
  End Sub

  Friend Overrides Sub CustomDefaultValues(ByVal Row As FENSALIXDataRow)
    ' Row must be a FENSALIX_ActionWithFilterRow. Otherwise TryCast yields Nothing and the
    ' assignment throws. New rows start with both flags True.
    TryCast(Row, FENSALIX_ActionWithFilterRow).ContainsFilters = True
    TryCast(Row, FENSALIX_ActionWithFilterRow).ContainsUpdates = True
  End Sub

  ''' <summary>
  ''' Builds a new table and view through the factory, filters the view so DataViewID equals the
  ''' argument, and looks up that column. Any result other than Nothing counts as a match.
  ''' </summary>
  Public Shared Function DataViewExists(DataViewID As Guid) As Boolean

    Dim Table = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ActionWithFilterDataTable)()
    Dim View = FENSALIXDataViewDataSet.CreateDataView(Table)
    View.Filters.SetColumnFilter(Table.DataViewIDColumn, DataViewID, FilterOperator.OperatorEquals)

    Dim ExistingDataViewID = Table.TableAdapter.DLookup(Table.DataViewIDColumn, View)

    Return ExistingDataViewID IsNot Nothing

  End Function

  ''' <summary>
  ''' Works the same way as DataViewExists, but filters and looks up on ActionDataUpdateIDColumn.
  ''' </summary>
  Public Shared Function ActionExists(ActionDataUpdateID As Guid) As Boolean

    Dim Table = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ActionWithFilterDataTable)()
    Dim View = FENSALIXDataViewDataSet.CreateDataView(Table)
    View.Filters.SetColumnFilter(Table.ActionDataUpdateIDColumn, ActionDataUpdateID, FilterOperator.OperatorEquals)

    Dim ExistingActionDataUpdateID = Table.TableAdapter.DLookup(Table.ActionDataUpdateIDColumn, View)

    Return ExistingActionDataUpdateID IsNot Nothing

  End Function

  ''' <summary>
  ''' Chooses the lookup by column name. Only ActionDataUpdateID and DataViewID get custom lookups;
  ''' any other column falls through to the base call at the end.
  ''' </summary>
  Public Overrides Function CreateLookup(ByVal Column As FENSALIXDataColumn,
                                         ByVal Row As FENSALIX_ActionWithFilterRow,
                                         ByVal ViewFromGrid As FENSALIXDataViewDataSet,
                                         ByVal LookupDatabaseLogicalName As String) As FENSALIXLookup

    ' Comparing names rather than column objects lets a column from another instance of this table
    ' still match.
    If Column.ColumnName = ActionDataUpdateIDColumn.ColumnName Then

      Dim Table = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ActionDataUpdateDataTable)()
      Dim View = FENSALIXDataViewDataSet.CreateDataView(Table)

      ' Select the pk columns
      View.Columns.AddPKColumns()

      ' Also select the ActionDataUpdateName column and ensure the record name column is selected
      View.Columns.EnsureColumnsAreSelected(True, True,
        Table.ActionDataUpdateNameColumn)

      ' Filter to get actions for this datasource
      Dim DataSourceID = FENSALIXDataSetLibrary.GetValueFromRowOrView(Of Guid?)(DataSourceIDColumn, Row, ViewFromGrid)
      ' When neither the row nor the grid view provides a DataSourceID, Guid.Empty is used. The
      ' filter still applies and matches only actions whose DataSourceID is empty.
      If DataSourceID Is Nothing Then DataSourceID = Guid.Empty
      View.Filters.SetColumnFilter(Table.DataSourceIDColumn, DataSourceID)

      ' Get actions by current user or shared
      View.Filters.StartBracketBlock()
      ' Inside the bracket, CreatedBy equal to the current user OR IsShared True. The opening And
      ' joins the whole bracket to the DataSourceID filter. For example, another user's unshared
      ' action is excluded, but a shared one is kept.
      View.Filters.AddRow(LogicAndOr.[And], Table.CreatedByColumn, FilterOperator.OperatorEquals, GetCurrentUserName, False)
      View.Filters.AddRow(LogicAndOr.[Or], Table.IsSharedColumn, FilterOperator.OperatorEquals, True, False)
      View.Filters.EndBracketBlock()

      ' Only show saved actions
      View.Filters.SetColumnFilter(Table.IsSavedActionColumn, True)

      ' Set the sort
      View.SortOrders.SetColumnSortOrder(SortDirection.Ascending, Table.ActionDataUpdateNameColumn)

      ' The lookup's value column is ActionDataUpdateID, which matches the column being edited.
      Return New FENSALIXLookup(Table, View, Table.ActionDataUpdateIDColumn)

    ElseIf Column.ColumnName = DataViewIDColumn.ColumnName Then

      Dim Table = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataViewDataTable)()
      Dim View = FENSALIXDataViewDataSet.CreateDataView(Table)

      ' Select the pk columns
      View.Columns.AddPKColumns()

      ' Also select the DataViewName column and ensure the record name column is selected
      View.Columns.EnsureColumnsAreSelected(True, True,
        Table.DataViewNameColumn)

      ' Filter to get saved views for the same datasource that have a ReportID
      View.Filters.StartBracketBlock()
      Dim DataSourceID = FENSALIXDataSetLibrary.GetValueFromRowOrView(Of Guid?)(DataSourceIDColumn, Row, ViewFromGrid)
      ' The same Guid.Empty fallback as in the action branch applies here.
      If DataSourceID Is Nothing Then DataSourceID = Guid.Empty
      ' All three rows use And, so a view must match the DataSourceID, be saved and have a
      ' non-blank ReportID.
      View.Filters.AddRow(LogicAndOr.[And], Table.DataSourceIDColumn, FilterOperator.OperatorEquals, DataSourceID, False)
      View.Filters.AddRow(LogicAndOr.[And], Table.IsSavedViewColumn, FilterOperator.OperatorEquals, True, False)
      View.Filters.AddRow(LogicAndOr.[And], Table.ReportIDColumn, FilterOperator.OperatorNotIsBlank, Nothing, False)
      View.Filters.EndBracketBlock()

      ' Make sure its my view or someone else's shared view
      View.Filters.StartBracketBlock()
      ' The second bracket, joined by And, keeps views whose SystemUserID equals the current
      ' user's ID or equals FENSALIX_SystemUserDataTable.SystemUserID.
      View.Filters.AddRow(LogicAndOr.[And], Table.SystemUserIDColumn, FilterOperator.OperatorEquals, FENSALIX_SystemUserDataTable.CurrentSystemUserID, False)
      View.Filters.AddRow(LogicAndOr.[Or], Table.SystemUserIDColumn, FilterOperator.OperatorEquals, FENSALIX_SystemUserDataTable.SystemUserID, False)
      View.Filters.EndBracketBlock()

      ' Set the sort
      View.SortOrders.SetColumnSortOrder(SortDirection.Ascending, Table.DataViewNameColumn)

      ' DataViewID is returned as the lookup's value column.
      Return New FENSALIXLookup(Table, View, Table.DataViewIDColumn)

    End If

    ' Reached for every column except the two handled above.
    Return MyBase.CreateLookup(Column, Row, ViewFromGrid, LookupDatabaseLogicalName)

  End Function

  ''' <summary>
  ''' An empty override, so no defaults are taken from metadata for this table. Only
  ''' CustomDefaultValues sets initial values.
  ''' </summary>
  Public Overrides Sub DefaultValuesFromMetaData(ByVal Row As FENSALIXDataRow)
    'Nothing needed
  End Sub

End Class
