' Schema base for the queued script table: it defines sixteen typed columns, each with a fixed
' column GUID, a DBColumn type and a required flag, plus a primary-key constraint on
' QueuedScriptID. The constructor names the table and calls InitClass, which adds the columns,
' then the constraint, then calls InitVars. InitVars rebinds the cached column fields by name once
' they no longer belong to this table. The Column properties hand out those cached fields, and
' some of them re-resolve through FindColumn when the cache is stale. NewRowFromBuilder and
' FindByQueuedScriptID supply the typed rows that the derived table's helpers cast and look up.
Option Strict On
Option Explicit On
Option Infer Off

''' <summary>
''' DebuggerStepThrough makes the debugger step over the members of this class instead of into them.
''' </summary>
<Diagnostics.DebuggerStepThrough()>
Public Class baseCCC_Task_QueuedScriptDataTable : Inherits FENSALIXTypedDataTableBase(Of CCC_Task_QueuedScriptRow, CCC_Task_QueuedScriptDataTableAdapter)

#Region " Variables "

  ''' <summary>
  ''' One cached reference per column. InitClass creates them, InitVars rebinds them by name and the
  ''' Column properties return them, so each field and its entry in Columns must stay the same
  ''' object.
  ''' </summary>
  Private columnConfiguredTaskID As CCCDataColumn
  Private columnCreatedBy As CCCDataColumn
  Private columnCreatedDate As CCCDataColumn
  Private columnDataSourceLinkID As CCCDataColumn
  Private columnQueuedScriptID As CCCDataColumn
  Private columnQueuedTaskHistoryID As CCCDataColumn
  Private columnQueuedTaskID As CCCDataColumn
  Private columnRowDescription As CCCDataColumn
  Private columnRowPrimaryKeyValue As CCCDataColumn
  Private columnScript As CCCDataColumn
  Private columnScriptDefinitionID As CCCDataColumn
  Private columnScriptName As CCCDataColumn
  Private columnScriptTemplate As CCCDataColumn
  Private columnScriptTypeID As CCCDataColumn
  Private columnStatus As CCCDataColumn
  Private columnStatusID As CCCDataColumn

#End Region

#Region " Events "

  ''' <summary>
  ''' No column-specific handling happens here; the event is only forwarded to the base handler.
  ''' </summary>
  Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
    MyBase.OnColumnChanged(e)
  End Sub

#End Region

  Friend Sub New()
    ' InitClass must run before any Column property is read, because several getters return the
    ' fields it sets without any lookup.
    MyBase.New("CCC_Task_QueuedScript")
    InitClass()
  End Sub

  ''' <summary>
  ''' A new Guid is built on each read, but always with the same value, so comparisons by value
  ''' hold.
  ''' </summary>
  Public Overrides ReadOnly Property DataSourceID() As System.Guid
    Get
      Return New System.Guid("6baa8d94-0e4b-48c4-af29-179659caab81")
    End Get
  End Property

  ''' <summary>
  ''' The column is re-resolved by name when the cache is empty or points to a column owned by
  ''' another table, for instance after the column was moved to a copy of this table. Otherwise the
  ''' cached field is returned without a lookup.
  ''' </summary>
  Public ReadOnly Property ConfiguredTaskIDColumn As CCCDataColumn
    Get
      If columnConfiguredTaskID Is Nothing OrElse columnConfiguredTaskID.Table IsNot Me Then
        columnConfiguredTaskID = FindColumn("ConfiguredTaskID", True)
      End If
      Return columnConfiguredTaskID
    End Get
  End Property

  Public ReadOnly Property CreatedByColumn As CCCDataColumn
    Get
      If columnCreatedBy Is Nothing OrElse columnCreatedBy.Table IsNot Me Then
        columnCreatedBy = FindColumn("CreatedBy", True)
      End If
      Return columnCreatedBy
    End Get
  End Property

  ''' <summary>
  ''' Unlike the re-resolving getters, this returns the field as it stands, so it depends on
  ''' InitClass or InitVars having bound it to this table.
  ''' </summary>
  Public ReadOnly Property CreatedDateColumn As CCCDataColumn
    Get
      Return columnCreatedDate
    End Get
  End Property

  Public ReadOnly Property DataSourceLinkIDColumn As CCCDataColumn
    Get
      If columnDataSourceLinkID Is Nothing OrElse columnDataSourceLinkID.Table IsNot Me Then
        columnDataSourceLinkID = FindColumn("DataSourceLinkID", True)
      End If
      Return columnDataSourceLinkID
    End Get
  End Property

  ''' <summary>
  ''' The derived table filters on this column in IsScriptCancelled. A stale or Nothing field here
  ''' would reach the data view unchanged.
  ''' </summary>
  Public ReadOnly Property QueuedScriptIDColumn As CCCDataColumn
    Get
      Return columnQueuedScriptID
    End Get
  End Property

  Public ReadOnly Property QueuedTaskHistoryIDColumn As CCCDataColumn
    Get
      If columnQueuedTaskHistoryID Is Nothing OrElse columnQueuedTaskHistoryID.Table IsNot Me Then
        columnQueuedTaskHistoryID = FindColumn("QueuedTaskHistoryID", True)
      End If
      Return columnQueuedTaskHistoryID
    End Get
  End Property

  Public ReadOnly Property QueuedTaskIDColumn As CCCDataColumn
    Get
      If columnQueuedTaskID Is Nothing OrElse columnQueuedTaskID.Table IsNot Me Then
        columnQueuedTaskID = FindColumn("QueuedTaskID", True)
      End If
      Return columnQueuedTaskID
    End Get
  End Property

  Public ReadOnly Property RowDescriptionColumn As CCCDataColumn
    Get
      Return columnRowDescription
    End Get
  End Property

  Public ReadOnly Property RowPrimaryKeyValueColumn As CCCDataColumn
    Get
      If columnRowPrimaryKeyValue Is Nothing OrElse columnRowPrimaryKeyValue.Table IsNot Me Then
        columnRowPrimaryKeyValue = FindColumn("RowPrimaryKeyValue", True)
      End If
      Return columnRowPrimaryKeyValue
    End Get
  End Property

  Public ReadOnly Property ScriptColumn As CCCDataColumn
    Get
      Return columnScript
    End Get
  End Property

  Public ReadOnly Property ScriptDefinitionIDColumn As CCCDataColumn
    Get
      Return columnScriptDefinitionID
    End Get
  End Property

  Public ReadOnly Property ScriptNameColumn As CCCDataColumn
    Get
      Return columnScriptName
    End Get
  End Property

  Public ReadOnly Property ScriptTemplateColumn As CCCDataColumn
    Get
      Return columnScriptTemplate
    End Get
  End Property

  Public ReadOnly Property ScriptTypeIDColumn As CCCDataColumn
    Get
      If columnScriptTypeID Is Nothing OrElse columnScriptTypeID.Table IsNot Me Then
        columnScriptTypeID = FindColumn("ScriptTypeID", True)
      End If
      Return columnScriptTypeID
    End Get
  End Property

  Public ReadOnly Property StatusColumn As CCCDataColumn
    Get
      Return columnStatus
    End Get
  End Property

  ''' <summary>
  ''' The derived table's status filters and selections all go through this getter, which has no
  ''' re-resolving fallback.
  ''' </summary>
  Public ReadOnly Property StatusIDColumn As CCCDataColumn
    Get
      Return columnStatusID
    End Get
  End Property

#Region " InitVars "

  ''' <summary>
  ''' The whole block runs only when the ConfiguredTaskID field belongs to another table, and it
  ''' then rebinds every field from Columns by name. When called from InitClass, the columns were
  ''' just added to this table, so the test is false and nothing changes.
  ''' </summary>
  Public Overrides Sub InitVars()
    If columnConfiguredTaskID.Table IsNot Me Then
      ' Columns(name) yields Nothing for a name not present in this table. The field then stays
      ' Nothing and its metadata is skipped, so that column's getter may later return Nothing.
      columnConfiguredTaskID = CType(Columns("ConfiguredTaskID"), CCCDataColumn)
      If columnConfiguredTaskID IsNot Nothing Then
        ' These GUIDs and required flags repeat the values given in InitClass; change them in both
        ' places together.
        columnConfiguredTaskID.DataSourceColumnID = New System.Guid("fdeba693-d532-4d4f-92ef-122f9cf130bd")
        columnConfiguredTaskID.ColumnType = ColumnType.DBColumn
        columnConfiguredTaskID.DBIsRequired = False
      End If
      columnCreatedBy = CType(Columns("CreatedBy"), CCCDataColumn)
      If columnCreatedBy IsNot Nothing Then
        columnCreatedBy.DataSourceColumnID = New System.Guid("f584c4c2-3873-4988-bd7d-1a0662e597e6")
        columnCreatedBy.ColumnType = ColumnType.DBColumn
        columnCreatedBy.DBIsRequired = False
      End If
      columnCreatedDate = CType(Columns("CreatedDate"), CCCDataColumn)
      If columnCreatedDate IsNot Nothing Then
        columnCreatedDate.DataSourceColumnID = New System.Guid("62d92260-f3f4-40ca-b17a-bfd0ee657237")
        columnCreatedDate.ColumnType = ColumnType.DBColumn
        ' CreatedDate, QueuedScriptID, Script, ScriptDefinitionID and StatusID are the only
        ' required columns, here and in InitClass alike.
        columnCreatedDate.DBIsRequired = True
      End If
      columnDataSourceLinkID = CType(Columns("DataSourceLinkID"), CCCDataColumn)
      If columnDataSourceLinkID IsNot Nothing Then
        columnDataSourceLinkID.DataSourceColumnID = New System.Guid("24fb398b-be0c-4b31-8aa8-d052f43ad5fe")
        columnDataSourceLinkID.ColumnType = ColumnType.DBColumn
        columnDataSourceLinkID.DBIsRequired = False
      End If
      columnQueuedScriptID = CType(Columns("QueuedScriptID"), CCCDataColumn)
      If columnQueuedScriptID IsNot Nothing Then
        columnQueuedScriptID.DataSourceColumnID = New System.Guid("5b12fa89-0b47-4c3e-9d85-3f42023acbbd")
        columnQueuedScriptID.ColumnType = ColumnType.DBColumn
        columnQueuedScriptID.DBIsRequired = True
      End If
      columnQueuedTaskHistoryID = CType(Columns("QueuedTaskHistoryID"), CCCDataColumn)
      If columnQueuedTaskHistoryID IsNot Nothing Then
        columnQueuedTaskHistoryID.DataSourceColumnID = New System.Guid("5036a4e7-0a00-47fa-8a96-8b353bfa225f")
        columnQueuedTaskHistoryID.ColumnType = ColumnType.DBColumn
        columnQueuedTaskHistoryID.DBIsRequired = False
      End If
      columnQueuedTaskID = CType(Columns("QueuedTaskID"), CCCDataColumn)
      If columnQueuedTaskID IsNot Nothing Then
        columnQueuedTaskID.DataSourceColumnID = New System.Guid("49dace3a-c23f-4287-b0e2-c66d493e3a31")
        columnQueuedTaskID.ColumnType = ColumnType.DBColumn
        columnQueuedTaskID.DBIsRequired = False
      End If
      columnRowDescription = CType(Columns("RowDescription"), CCCDataColumn)
      If columnRowDescription IsNot Nothing Then
        columnRowDescription.DataSourceColumnID = New System.Guid("39f9fc96-edd3-4584-b5ad-afead77094c6")
        columnRowDescription.ColumnType = ColumnType.DBColumn
        columnRowDescription.DBIsRequired = False
      End If
      columnRowPrimaryKeyValue = CType(Columns("RowPrimaryKeyValue"), CCCDataColumn)
      If columnRowPrimaryKeyValue IsNot Nothing Then
        columnRowPrimaryKeyValue.DataSourceColumnID = New System.Guid("8b3f8858-9733-4a73-a4b9-37b8e06d0ed8")
        columnRowPrimaryKeyValue.ColumnType = ColumnType.DBColumn
        columnRowPrimaryKeyValue.DBIsRequired = False
      End If
      columnScript = CType(Columns("Script"), CCCDataColumn)
      If columnScript IsNot Nothing Then
        columnScript.DataSourceColumnID = New System.Guid("6b718ab3-3344-447c-806b-aad6b3826a2d")
        columnScript.ColumnType = ColumnType.DBColumn
        columnScript.DBIsRequired = True
      End If
      columnScriptDefinitionID = CType(Columns("ScriptDefinitionID"), CCCDataColumn)
      If columnScriptDefinitionID IsNot Nothing Then
        columnScriptDefinitionID.DataSourceColumnID = New System.Guid("4bf3ffad-c724-4088-a853-bdf076175ad6")
        columnScriptDefinitionID.ColumnType = ColumnType.DBColumn
        columnScriptDefinitionID.DBIsRequired = True
      End If
      columnScriptName = CType(Columns("ScriptName"), CCCDataColumn)
      If columnScriptName IsNot Nothing Then
        columnScriptName.DataSourceColumnID = New System.Guid("48183719-73ce-47a6-b590-7f95e4f8ac48")
        columnScriptName.ColumnType = ColumnType.DBColumn
        columnScriptName.DBIsRequired = False
      End If
      columnScriptTemplate = CType(Columns("ScriptTemplate"), CCCDataColumn)
      If columnScriptTemplate IsNot Nothing Then
        columnScriptTemplate.DataSourceColumnID = New System.Guid("e6849dd2-0ac9-41ba-92b4-07a06992134a")
        columnScriptTemplate.ColumnType = ColumnType.DBColumn
        columnScriptTemplate.DBIsRequired = False
      End If
      columnScriptTypeID = CType(Columns("ScriptTypeID"), CCCDataColumn)
      If columnScriptTypeID IsNot Nothing Then
        columnScriptTypeID.DataSourceColumnID = New System.Guid("336d7b65-83cb-4b76-be9f-5c6f3e4623d9")
        columnScriptTypeID.ColumnType = ColumnType.DBColumn
        columnScriptTypeID.DBIsRequired = False
      End If
      columnStatus = CType(Columns("Status"), CCCDataColumn)
      If columnStatus IsNot Nothing Then
        columnStatus.DataSourceColumnID = New System.Guid("8fa8d076-73eb-414f-af3a-6c8338c330bb")
        columnStatus.ColumnType = ColumnType.DBColumn
        columnStatus.DBIsRequired = False
      End If
      columnStatusID = CType(Columns("StatusID"), CCCDataColumn)
      If columnStatusID IsNot Nothing Then
        columnStatusID.DataSourceColumnID = New System.Guid("b144e0af-242d-4bf3-8bd4-d3bbcd071754")
        columnStatusID.ColumnType = ColumnType.DBColumn
        columnStatusID.DBIsRequired = True
      End If
    End If
  End Sub

#End Region

#Region " InitClass "

  Private Sub InitClass()
    CanRemoveColumnsNotNeeded = True
    ' Each column is created with its name, CLR type, Nothing, element mapping and column GUID,
    ' then added to Columns and marked as a database column with its required flag. The order of
    ' the Columns.Add calls sets the column ordinals.
    columnConfiguredTaskID = New CCCDataColumn("ConfiguredTaskID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("fdeba693-d532-4d4f-92ef-122f9cf130bd"))
    Columns.Add(columnConfiguredTaskID)
    columnConfiguredTaskID.ColumnType = ColumnType.DBColumn
    columnConfiguredTaskID.DBIsRequired = False
    columnCreatedBy = New CCCDataColumn("CreatedBy", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("f584c4c2-3873-4988-bd7d-1a0662e597e6"))
    Columns.Add(columnCreatedBy)
    columnCreatedBy.ColumnType = ColumnType.DBColumn
    columnCreatedBy.DBIsRequired = False
    ' MaxLength limits string length, and assigning a longer string to this column raises an
    ' exception in the DataTable.
    columnCreatedBy.MaxLength = 50
    columnCreatedDate = New CCCDataColumn("CreatedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("62d92260-f3f4-40ca-b17a-bfd0ee657237"))
    Columns.Add(columnCreatedDate)
    columnCreatedDate.ColumnType = ColumnType.DBColumn
    columnCreatedDate.DBIsRequired = True
    columnDataSourceLinkID = New CCCDataColumn("DataSourceLinkID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("24fb398b-be0c-4b31-8aa8-d052f43ad5fe"))
    Columns.Add(columnDataSourceLinkID)
    columnDataSourceLinkID.ColumnType = ColumnType.DBColumn
    columnDataSourceLinkID.DBIsRequired = False
    columnQueuedScriptID = New CCCDataColumn("QueuedScriptID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("5b12fa89-0b47-4c3e-9d85-3f42023acbbd"))
    Columns.Add(columnQueuedScriptID)
    columnQueuedScriptID.ColumnType = ColumnType.DBColumn
    columnQueuedScriptID.DBIsRequired = True
    ' Only QueuedScriptID also sets AllowDBNull to False, so the DataTable itself rejects a row
    ' with a null key. The other required columns carry only DBIsRequired.
    columnQueuedScriptID.AllowDBNull = False
    columnQueuedTaskHistoryID = New CCCDataColumn("QueuedTaskHistoryID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("5036a4e7-0a00-47fa-8a96-8b353bfa225f"))
    Columns.Add(columnQueuedTaskHistoryID)
    columnQueuedTaskHistoryID.ColumnType = ColumnType.DBColumn
    columnQueuedTaskHistoryID.DBIsRequired = False
    columnQueuedTaskID = New CCCDataColumn("QueuedTaskID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("49dace3a-c23f-4287-b0e2-c66d493e3a31"))
    Columns.Add(columnQueuedTaskID)
    columnQueuedTaskID.ColumnType = ColumnType.DBColumn
    columnQueuedTaskID.DBIsRequired = False
    columnRowDescription = New CCCDataColumn("RowDescription", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("39f9fc96-edd3-4584-b5ad-afead77094c6"))
    Columns.Add(columnRowDescription)
    columnRowDescription.ColumnType = ColumnType.DBColumn
    columnRowDescription.DBIsRequired = False
    ' RowDescription allows 255 characters, RowPrimaryKeyValue and ScriptName allow 128, and
    ' CreatedBy and Status allow 50. Script and ScriptTemplate set no MaxLength.
    columnRowDescription.MaxLength = 255
    columnRowPrimaryKeyValue = New CCCDataColumn("RowPrimaryKeyValue", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("8b3f8858-9733-4a73-a4b9-37b8e06d0ed8"))
    Columns.Add(columnRowPrimaryKeyValue)
    columnRowPrimaryKeyValue.ColumnType = ColumnType.DBColumn
    columnRowPrimaryKeyValue.DBIsRequired = False
    columnRowPrimaryKeyValue.MaxLength = 128
    columnScript = New CCCDataColumn("Script", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("6b718ab3-3344-447c-806b-aad6b3826a2d"))
    Columns.Add(columnScript)
    columnScript.ColumnType = ColumnType.DBColumn
    columnScript.DBIsRequired = True
    columnScriptDefinitionID = New CCCDataColumn("ScriptDefinitionID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("4bf3ffad-c724-4088-a853-bdf076175ad6"))
    Columns.Add(columnScriptDefinitionID)
    columnScriptDefinitionID.ColumnType = ColumnType.DBColumn
    columnScriptDefinitionID.DBIsRequired = True
    columnScriptName = New CCCDataColumn("ScriptName", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("48183719-73ce-47a6-b590-7f95e4f8ac48"))
    Columns.Add(columnScriptName)
    columnScriptName.ColumnType = ColumnType.DBColumn
    columnScriptName.DBIsRequired = False
    columnScriptName.MaxLength = 128
    columnScriptTemplate = New CCCDataColumn("ScriptTemplate", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("e6849dd2-0ac9-41ba-92b4-07a06992134a"))
    Columns.Add(columnScriptTemplate)
    columnScriptTemplate.ColumnType = ColumnType.DBColumn
    columnScriptTemplate.DBIsRequired = False
    ' ScriptTypeID and StatusID are Int32. StatusID holds the TaskStatus values that the derived
    ' table assigns and compares.
    columnScriptTypeID = New CCCDataColumn("ScriptTypeID", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New System.Guid("336d7b65-83cb-4b76-be9f-5c6f3e4623d9"))
    Columns.Add(columnScriptTypeID)
    columnScriptTypeID.ColumnType = ColumnType.DBColumn
    columnScriptTypeID.DBIsRequired = False
    columnStatus = New CCCDataColumn("Status", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("8fa8d076-73eb-414f-af3a-6c8338c330bb"))
    Columns.Add(columnStatus)
    columnStatus.ColumnType = ColumnType.DBColumn
    columnStatus.DBIsRequired = False
    columnStatus.MaxLength = 50
    columnStatusID = New CCCDataColumn("StatusID", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New System.Guid("b144e0af-242d-4bf3-8bd4-d3bbcd071754"))
    Columns.Add(columnStatusID)
    columnStatusID.ColumnType = ColumnType.DBColumn
    columnStatusID.DBIsRequired = True

    ' The final True marks this constraint as the primary key, which sets PrimaryKey to
    ' QueuedScriptID. Rows.Find in FindByQueuedScriptID depends on that key, and a second row with
    ' the same QueuedScriptID raises a ConstraintException.
    Constraints.Add(New System.Data.UniqueConstraint("PK_CCC_Task_QueuedScript", New System.Data.DataColumn() {columnQueuedScriptID}, True))

    ' InitVars runs last, so every column is already in Columns; its guard then leaves the fields
    ' as InitClass set them.
    InitVars()
  End Sub

#End Region

#Region " NewRowFromBuilder "

  Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
    ' Every row this table creates is a CCC_Task_QueuedScriptRow, which lets the derived table
    ' cast rows and index the table as typed rows.
    Return New CCC_Task_QueuedScriptRow(builder)
  End Function

#End Region

#Region " FindBy_XXX_ functions. "

  Public Function FindByQueuedScriptID(ByVal QueuedScriptID As System.Guid) As CCC_Task_QueuedScriptRow
    ' Rows.Find looks up the primary key set in InitClass and returns Nothing for an unknown ID.
    ' DirectCast passes Nothing through unchanged.
    Return DirectCast(Rows.Find(New Object() {QueuedScriptID}), CCC_Task_QueuedScriptRow)
  End Function

#End Region

  ''' <summary>
  ''' Link identifiers are rebuilt on every read, but always with the same fixed value.
  ''' </summary>
  Public Shared ReadOnly Property LinkCCC_Task_QueuedScriptToCCC_Task_ScriptDefinition() As Guid
    Get
      Return New Guid("89d8f157-b3b1-40cf-aff9-05eea65ed23a")
    End Get
  End Property

  Public Shared ReadOnly Property LinkCCC_Task_QueuedScriptToCCC_Task_Status() As Guid
    Get
      Return New Guid("e260e6c5-1405-4763-8fd8-9c507c5f54af")
    End Get
  End Property

End Class
