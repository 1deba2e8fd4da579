' Defines a typed ADO.NET table for task step records and the typed row class that reads and
' writes its sixteen columns. The constructor names the table and calls InitClass, which builds
' every column with its CLR type, source-column GUID and required flag. InitClass then adds a
' primary key on ConfiguredTaskStepID and calls InitVars to bind the cached column fields. The
' column properties hand those fields to the row class, whose properties read each cell through a
' converter and write it through a shared setter. The primary key lets FindByConfiguredTaskStepID
' look rows up, and NewRowFromBuilder makes each row the table creates an instance of the typed
' row.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' The attribute makes the debugger step over these members rather than into them.
''' </summary>
<Global.System.Diagnostics.DebuggerStepThrough()> _
Public Class baseFENSALIX_Task_ConfiguredTask_StepDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_Task_ConfiguredTask_StepRow, FENSALIXDataTableAdapter)

    ''' <summary>
    ''' Cached column references, one per table column. InitClass creates them, and InitVars
    ''' re-binds them by name whenever ActionData points at a column owned by another table.
    ''' </summary>
    Private columnActionData As FENSALIXDataColumn
    Private columnActionDescription As FENSALIXDataColumn
    Private columnActionID As FENSALIXDataColumn
    Private columnActionType As FENSALIXDataColumn
    Private columnActionTypeID As FENSALIXDataColumn
    Private columnConfiguredTaskID As FENSALIXDataColumn
    Private columnConfiguredTaskStepID As FENSALIXDataColumn
    Private columnCreatedBy As FENSALIXDataColumn
    Private columnCreatedDate As FENSALIXDataColumn
    Private columnDescription As FENSALIXDataColumn
    Private columnExecutionOrder As FENSALIXDataColumn
    Private columnIsEnabled As FENSALIXDataColumn
    Private columnLastModifiedBy As FENSALIXDataColumn
    Private columnLastModifiedDate As FENSALIXDataColumn
    Private columnShouldContinueToNextStepWhenError As FENSALIXDataColumn
    Private columnTriggerDataSourceLinkID As FENSALIXDataColumn

    ''' <summary>
    ''' This override only forwards to the base handler, so base change handling still runs; it is
    ''' the place to react to cell changes in this table.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    Friend Sub New()
        ' The string passed to the base becomes the table name, and InitClass must run here so the
        ' columns and the key exist before any row is added.
        MyBase.New("FENSALIX_Task_ConfiguredTask_Step")

        InitClass()
    End Sub

    Public Overrides ReadOnly Property DataSourceID As Guid
        Get
            ' A new Guid is built on each read, but it always holds the same fixed value
            ' identifying this table's data source.
            Return New Guid("5f27c6af-c44d-4089-a3c8-1b4957067cb5")
        End Get
    End Property

    Public ReadOnly Property ActionDataColumn As FENSALIXDataColumn
        Get
            ' This getter re-resolves the column by name when the cached field is Nothing or
            ' belongs to a different table, so the returned column always belongs to this table.
            If (columnActionData Is Nothing OrElse columnActionData.Table IsNot Me) Then
                columnActionData = CType(FindColumn("ActionData", True), FENSALIXDataColumn)
            End If
            Return columnActionData
        End Get
    End Property

    Public ReadOnly Property ActionDescriptionColumn As FENSALIXDataColumn
        Get
            ' This getter returns the field exactly as InitClass or InitVars left it, with no
            ' lookup by name as ActionDataColumn does.
            Return columnActionDescription
        End Get
    End Property

    Public ReadOnly Property ActionIDColumn As FENSALIXDataColumn
        Get
            ' This getter uses the same by-name re-resolution as ActionDataColumn: a field that is
            ' Nothing or bound to another table is replaced with this table's ActionID column.
            If (columnActionID Is Nothing OrElse columnActionID.Table IsNot Me) Then
                columnActionID = CType(FindColumn("ActionID", True), FENSALIXDataColumn)
            End If
            Return columnActionID
        End Get
    End Property

    Public ReadOnly Property ActionTypeColumn As FENSALIXDataColumn
        Get
            Return columnActionType
        End Get
    End Property

    Public ReadOnly Property ActionTypeIDColumn As FENSALIXDataColumn
        Get
            Return columnActionTypeID
        End Get
    End Property

    Public ReadOnly Property ConfiguredTaskIDColumn As FENSALIXDataColumn
        Get
            Return columnConfiguredTaskID
        End Get
    End Property

    Public ReadOnly Property ConfiguredTaskStepIDColumn As FENSALIXDataColumn
        Get
            Return columnConfiguredTaskStepID
        End Get
    End Property

    Public ReadOnly Property CreatedByColumn As FENSALIXDataColumn
        Get
            ' This getter re-resolves by name like ActionDataColumn; CreatedDate, LastModifiedBy,
            ' LastModifiedDate and TriggerDataSourceLinkID use the same pattern.
            If (columnCreatedBy Is Nothing OrElse columnCreatedBy.Table IsNot Me) Then
                columnCreatedBy = CType(FindColumn("CreatedBy", True), FENSALIXDataColumn)
            End If
            Return columnCreatedBy
        End Get
    End Property

    Public ReadOnly Property CreatedDateColumn As FENSALIXDataColumn
        Get
            If (columnCreatedDate Is Nothing OrElse columnCreatedDate.Table IsNot Me) Then
                columnCreatedDate = CType(FindColumn("CreatedDate", True), FENSALIXDataColumn)
            End If
            Return columnCreatedDate
        End Get
    End Property

    Public ReadOnly Property DescriptionColumn As FENSALIXDataColumn
        Get
            ' This getter returns the field with no re-resolution, like ActionDescriptionColumn.
            Return columnDescription
        End Get
    End Property

    Public ReadOnly Property ExecutionOrderColumn As FENSALIXDataColumn
        Get
            Return columnExecutionOrder
        End Get
    End Property

    Public ReadOnly Property IsEnabledColumn As FENSALIXDataColumn
        Get
            Return columnIsEnabled
        End Get
    End Property

    Public ReadOnly Property LastModifiedByColumn As FENSALIXDataColumn
        Get
            If (columnLastModifiedBy Is Nothing OrElse columnLastModifiedBy.Table IsNot Me) Then
                columnLastModifiedBy = CType(FindColumn("LastModifiedBy", True), FENSALIXDataColumn)
            End If
            Return columnLastModifiedBy
        End Get
    End Property

    Public ReadOnly Property LastModifiedDateColumn As FENSALIXDataColumn
        Get
            If (columnLastModifiedDate Is Nothing OrElse columnLastModifiedDate.Table IsNot Me) Then
                columnLastModifiedDate = CType(FindColumn("LastModifiedDate", True), FENSALIXDataColumn)
            End If
            Return columnLastModifiedDate
        End Get
    End Property

    Public ReadOnly Property ShouldContinueToNextStepWhenErrorColumn As FENSALIXDataColumn
        Get
            Return columnShouldContinueToNextStepWhenError
        End Get
    End Property

    Public ReadOnly Property TriggerDataSourceLinkIDColumn As FENSALIXDataColumn
        Get
            ' This is the last column getter with by-name re-resolution; the cached field is
            ' replaced only when it is Nothing or owned by another table.
            If (columnTriggerDataSourceLinkID Is Nothing OrElse columnTriggerDataSourceLinkID.Table IsNot Me) Then
                columnTriggerDataSourceLinkID = CType(FindColumn("TriggerDataSourceLinkID", True), FENSALIXDataColumn)
            End If
            Return columnTriggerDataSourceLinkID
        End Get
    End Property

    ''' <summary>
    ''' Re-binds every column field to this table's own Columns collection and reapplies each
    ''' column's source-column GUID, column type and required flag. MaxLength and AllowDBNull are
    ''' not set here.
    ''' </summary>
    Public Overrides Sub InitVars()
        ' The whole block is gated on ActionData alone. Right after InitClass that field already
        ' belongs to this table, so nothing runs, and the other fields are taken to be in step
        ' with it.
        If (columnActionData.Table IsNot Me) Then
            ' Columns.Item returns Nothing for a name this table lacks, so each column is
            ' configured only when present, and the remaining columns are still bound.
            columnActionData = CType(Columns.Item("ActionData"), FENSALIXDataColumn)
            If (columnActionData IsNot Nothing) Then
                ' Each GUID here must equal the one passed to that column's constructor in
                ' InitClass, or a re-bound column would report a different source column than a
                ' freshly built one.
                columnActionData.DataSourceColumnID = New Guid("eba82c95-2d32-458a-8c3d-43e3fb141c49")
                columnActionData.ColumnType = ColumnType.DBColumn
                columnActionData.DBIsRequired = False
            End If

            columnActionDescription = CType(Columns.Item("ActionDescription"), FENSALIXDataColumn)
            If (columnActionDescription IsNot Nothing) Then
                columnActionDescription.DataSourceColumnID = New Guid("06e76ae2-c28e-4ef6-a4ff-b80c9a71a72b")
                columnActionDescription.ColumnType = ColumnType.DBColumn
                columnActionDescription.DBIsRequired = False
            End If

            columnActionID = CType(Columns.Item("ActionID"), FENSALIXDataColumn)
            If (columnActionID IsNot Nothing) Then
                columnActionID.DataSourceColumnID = New Guid("b2a079bc-67e9-4cc0-8b76-9071741b8927")
                columnActionID.ColumnType = ColumnType.DBColumn
                columnActionID.DBIsRequired = False
            End If

            columnActionType = CType(Columns.Item("ActionType"), FENSALIXDataColumn)
            If (columnActionType IsNot Nothing) Then
                columnActionType.DataSourceColumnID = New Guid("eaba846b-a6ca-48f7-a919-fd99c37da3cb")
                columnActionType.ColumnType = ColumnType.DBColumn
                columnActionType.DBIsRequired = False
            End If

            columnActionTypeID = CType(Columns.Item("ActionTypeID"), FENSALIXDataColumn)
            If (columnActionTypeID IsNot Nothing) Then
                columnActionTypeID.DataSourceColumnID = New Guid("dda3a4cd-3f40-4d76-b1e5-05b668f32735")
                columnActionTypeID.ColumnType = ColumnType.DBColumn
                ' Six columns are flagged DBIsRequired, matching InitClass: ActionTypeID,
                ' ConfiguredTaskID, ConfiguredTaskStepID, ExecutionOrder, IsEnabled and
                ' ShouldContinueToNextStepWhenError.
                columnActionTypeID.DBIsRequired = True
            End If

            columnConfiguredTaskID = CType(Columns.Item("ConfiguredTaskID"), FENSALIXDataColumn)
            If (columnConfiguredTaskID IsNot Nothing) Then
                columnConfiguredTaskID.DataSourceColumnID = New Guid("14f11b33-8522-486b-a6e4-8cf932fbbb23")
                columnConfiguredTaskID.ColumnType = ColumnType.DBColumn
                columnConfiguredTaskID.DBIsRequired = True
            End If

            columnConfiguredTaskStepID = CType(Columns.Item("ConfiguredTaskStepID"), FENSALIXDataColumn)
            If (columnConfiguredTaskStepID IsNot Nothing) Then
                columnConfiguredTaskStepID.DataSourceColumnID = New Guid("bf2b3837-c8ae-4812-9f08-e05fc01d9e9a")
                columnConfiguredTaskStepID.ColumnType = ColumnType.DBColumn
                columnConfiguredTaskStepID.DBIsRequired = True
            End If

            columnCreatedBy = CType(Columns.Item("CreatedBy"), FENSALIXDataColumn)
            If (columnCreatedBy IsNot Nothing) Then
                columnCreatedBy.DataSourceColumnID = New Guid("5837187c-e420-49fe-a8b2-fd0de1f7f575")
                columnCreatedBy.ColumnType = ColumnType.DBColumn
                columnCreatedBy.DBIsRequired = False
            End If

            columnCreatedDate = CType(Columns.Item("CreatedDate"), FENSALIXDataColumn)
            If (columnCreatedDate IsNot Nothing) Then
                columnCreatedDate.DataSourceColumnID = New Guid("d1a7fd01-fef5-468b-b715-9d3c438567b6")
                columnCreatedDate.ColumnType = ColumnType.DBColumn
                columnCreatedDate.DBIsRequired = False
            End If

            columnDescription = CType(Columns.Item("Description"), FENSALIXDataColumn)
            If (columnDescription IsNot Nothing) Then
                columnDescription.DataSourceColumnID = New Guid("acd54225-74e2-4d3d-963b-6aa693de792a")
                columnDescription.ColumnType = ColumnType.DBColumn
                columnDescription.DBIsRequired = False
            End If

            columnExecutionOrder = CType(Columns.Item("ExecutionOrder"), FENSALIXDataColumn)
            If (columnExecutionOrder IsNot Nothing) Then
                columnExecutionOrder.DataSourceColumnID = New Guid("bfbe496f-f455-4c5e-9f3e-3adae9b233af")
                columnExecutionOrder.ColumnType = ColumnType.DBColumn
                columnExecutionOrder.DBIsRequired = True
            End If

            columnIsEnabled = CType(Columns.Item("IsEnabled"), FENSALIXDataColumn)
            If (columnIsEnabled IsNot Nothing) Then
                columnIsEnabled.DataSourceColumnID = New Guid("026731fb-764c-495c-a6ac-71e7f7c29549")
                columnIsEnabled.ColumnType = ColumnType.DBColumn
                columnIsEnabled.DBIsRequired = True
            End If

            columnLastModifiedBy = CType(Columns.Item("LastModifiedBy"), FENSALIXDataColumn)
            If (columnLastModifiedBy IsNot Nothing) Then
                columnLastModifiedBy.DataSourceColumnID = New Guid("b1d0057d-5b26-4f63-83b1-91eea2d4aa4b")
                columnLastModifiedBy.ColumnType = ColumnType.DBColumn
                columnLastModifiedBy.DBIsRequired = False
            End If

            columnLastModifiedDate = CType(Columns.Item("LastModifiedDate"), FENSALIXDataColumn)
            If (columnLastModifiedDate IsNot Nothing) Then
                columnLastModifiedDate.DataSourceColumnID = New Guid("15813e11-bc55-4f2b-96b8-ac6a061e1298")
                columnLastModifiedDate.ColumnType = ColumnType.DBColumn
                columnLastModifiedDate.DBIsRequired = False
            End If

            columnShouldContinueToNextStepWhenError = CType(Columns.Item("ShouldContinueToNextStepWhenError"), FENSALIXDataColumn)
            If (columnShouldContinueToNextStepWhenError IsNot Nothing) Then
                columnShouldContinueToNextStepWhenError.DataSourceColumnID = New Guid("fc4e0e86-ca3b-4ecd-ae40-5f2a4760c026")
                columnShouldContinueToNextStepWhenError.ColumnType = ColumnType.DBColumn
                columnShouldContinueToNextStepWhenError.DBIsRequired = True
            End If

            columnTriggerDataSourceLinkID = CType(Columns.Item("TriggerDataSourceLinkID"), FENSALIXDataColumn)
            If (columnTriggerDataSourceLinkID IsNot Nothing) Then
                ' This flag stays False, so a step may have no trigger link.
                columnTriggerDataSourceLinkID.DataSourceColumnID = New Guid("22d744bb-f9f6-4951-be21-71766155b1d4")
                columnTriggerDataSourceLinkID.ColumnType = ColumnType.DBColumn
                columnTriggerDataSourceLinkID.DBIsRequired = False
            End If

        End If
    End Sub

    ''' <summary>
    ''' Builds the schema. Each column is constructed with its name, type, mapping and source-column
    ''' GUID, added to Columns, and then given its column type and required flag. The key is added
    ''' only after all columns exist, and InitVars runs last.
    ''' </summary>
    Private Sub InitClass()
        CanRemoveColumnsNotNeeded = True
        columnActionData = New FENSALIXDataColumn("ActionData", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("eba82c95-2d32-458a-8c3d-43e3fb141c49"))
        Me.Columns.Add(columnActionData)
        columnActionData.ColumnType = ColumnType.DBColumn
        columnActionData.DBIsRequired = False
        columnActionDescription = New FENSALIXDataColumn("ActionDescription", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("06e76ae2-c28e-4ef6-a4ff-b80c9a71a72b"))
        Me.Columns.Add(columnActionDescription)
        columnActionDescription.ColumnType = ColumnType.DBColumn
        columnActionDescription.DBIsRequired = False
        ' ADO.NET enforces MaxLength on string columns, so assigning a 256-character
        ' ActionDescription throws an ArgumentException instead of truncating the value.
        columnActionDescription.MaxLength = 255
        columnActionID = New FENSALIXDataColumn("ActionID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("b2a079bc-67e9-4cc0-8b76-9071741b8927"))
        Me.Columns.Add(columnActionID)
        columnActionID.ColumnType = ColumnType.DBColumn
        columnActionID.DBIsRequired = False
        columnActionType = New FENSALIXDataColumn("ActionType", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("eaba846b-a6ca-48f7-a919-fd99c37da3cb"))
        Me.Columns.Add(columnActionType)
        columnActionType.ColumnType = ColumnType.DBColumn
        columnActionType.DBIsRequired = False
        ' ActionType is capped at 30 characters, and CreatedBy and LastModifiedBy further down are
        ' capped at 50.
        columnActionType.MaxLength = 30
        ' The column stores Int32, while the row exposes it as Nullable(Of TaskActionType), and
        ' the converter bridges the two.
        columnActionTypeID = New FENSALIXDataColumn("ActionTypeID", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New Guid("dda3a4cd-3f40-4d76-b1e5-05b668f32735"))
        Me.Columns.Add(columnActionTypeID)
        columnActionTypeID.ColumnType = ColumnType.DBColumn
        columnActionTypeID.DBIsRequired = True
        ' This column holds the parent task's Guid and is the column the shared link property
        ' below relates to by name.
        columnConfiguredTaskID = New FENSALIXDataColumn("ConfiguredTaskID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("14f11b33-8522-486b-a6e4-8cf932fbbb23"))
        Me.Columns.Add(columnConfiguredTaskID)
        columnConfiguredTaskID.ColumnType = ColumnType.DBColumn
        columnConfiguredTaskID.DBIsRequired = True
        columnConfiguredTaskStepID = New FENSALIXDataColumn("ConfiguredTaskStepID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("bf2b3837-c8ae-4812-9f08-e05fc01d9e9a"))
        Me.Columns.Add(columnConfiguredTaskStepID)
        columnConfiguredTaskStepID.ColumnType = ColumnType.DBColumn
        columnConfiguredTaskStepID.DBIsRequired = True
        ' ConfiguredTaskStepID is the only column that rejects DBNull in memory. The other
        ' DBIsRequired columns still accept DBNull within this table.
        columnConfiguredTaskStepID.AllowDBNull = False
        columnCreatedBy = New FENSALIXDataColumn("CreatedBy", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("5837187c-e420-49fe-a8b2-fd0de1f7f575"))
        Me.Columns.Add(columnCreatedBy)
        columnCreatedBy.ColumnType = ColumnType.DBColumn
        columnCreatedBy.DBIsRequired = False
        columnCreatedBy.MaxLength = 50
        columnCreatedDate = New FENSALIXDataColumn("CreatedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New Guid("d1a7fd01-fef5-468b-b715-9d3c438567b6"))
        Me.Columns.Add(columnCreatedDate)
        columnCreatedDate.ColumnType = ColumnType.DBColumn
        columnCreatedDate.DBIsRequired = False
        columnDescription = New FENSALIXDataColumn("Description", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("acd54225-74e2-4d3d-963b-6aa693de792a"))
        Me.Columns.Add(columnDescription)
        columnDescription.ColumnType = ColumnType.DBColumn
        columnDescription.DBIsRequired = False
        ' The step position is an Int32 column, and GetRowDescription falls back to it when there
        ' is no action description.
        columnExecutionOrder = New FENSALIXDataColumn("ExecutionOrder", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New Guid("bfbe496f-f455-4c5e-9f3e-3adae9b233af"))
        Me.Columns.Add(columnExecutionOrder)
        columnExecutionOrder.ColumnType = ColumnType.DBColumn
        columnExecutionOrder.DBIsRequired = True
        columnIsEnabled = New FENSALIXDataColumn("IsEnabled", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New Guid("026731fb-764c-495c-a6ac-71e7f7c29549"))
        Me.Columns.Add(columnIsEnabled)
        columnIsEnabled.ColumnType = ColumnType.DBColumn
        columnIsEnabled.DBIsRequired = True
        columnLastModifiedBy = New FENSALIXDataColumn("LastModifiedBy", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("b1d0057d-5b26-4f63-83b1-91eea2d4aa4b"))
        Me.Columns.Add(columnLastModifiedBy)
        columnLastModifiedBy.ColumnType = ColumnType.DBColumn
        columnLastModifiedBy.DBIsRequired = False
        columnLastModifiedBy.MaxLength = 50
        columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New Guid("15813e11-bc55-4f2b-96b8-ac6a061e1298"))
        Me.Columns.Add(columnLastModifiedDate)
        columnLastModifiedDate.ColumnType = ColumnType.DBColumn
        columnLastModifiedDate.DBIsRequired = False
        columnShouldContinueToNextStepWhenError = New FENSALIXDataColumn("ShouldContinueToNextStepWhenError", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New Guid("fc4e0e86-ca3b-4ecd-ae40-5f2a4760c026"))
        Me.Columns.Add(columnShouldContinueToNextStepWhenError)
        columnShouldContinueToNextStepWhenError.ColumnType = ColumnType.DBColumn
        columnShouldContinueToNextStepWhenError.DBIsRequired = True
        columnTriggerDataSourceLinkID = New FENSALIXDataColumn("TriggerDataSourceLinkID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("22d744bb-f9f6-4951-be21-71766155b1d4"))
        Me.Columns.Add(columnTriggerDataSourceLinkID)
        columnTriggerDataSourceLinkID.ColumnType = ColumnType.DBColumn
        columnTriggerDataSourceLinkID.DBIsRequired = False

        ' The final True makes this the primary key, which Rows.Find in FindByConfiguredTaskStepID
        ' depends on. Adding a second row with an existing ConfiguredTaskStepID raises a
        ' ConstraintException while constraints are enforced.
        Me.Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_Task_ConfiguredTask_Step", New System.Data.DataColumn() {columnConfiguredTaskStepID}, True))

        ' Here the ActionData field already points at this table, so this call leaves every field
        ' as InitClass set it.
        InitVars()

    End Sub

    ''' <summary>
    ''' DataTable calls this whenever it creates a row, whether through NewRow or while loading, so
    ''' every row here is the typed row class and can be cast to it.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
        Return New FENSALIX_Task_ConfiguredTask_StepRow(builder)
    End Function

    ''' <summary>
    ''' The one-element key array matches the single primary-key column. Rows.Find returns Nothing
    ''' when no row matches, so callers must check for Nothing.
    ''' </summary>
    Public Function FindByConfiguredTaskStepID(ConfiguredTaskStepID As Guid) As FENSALIX_Task_ConfiguredTask_StepRow
        Return CType(Me.Rows.Find(New Object() {ConfiguredTaskStepID}), FENSALIX_Task_ConfiguredTask_StepRow)
    End Function


    Public Shared ReadOnly Property LinkFENSALIX_Task_ConfiguredTask_StepToFENSALIX_Task_ConfiguredTask As Guid
        Get
            ' This shared property needs no instance and returns the same fixed GUID on each read,
            ' naming the link from this table to the configured-task table.
            Return New Guid("3b14aef5-fd58-4fb2-b442-291211b939f7")
        End Get
    End Property

End Class

''' <summary>
''' Typed row for one task step. Each property reads through FENSALIXDataTypeConverter and writes
''' through FENSALIXDataSetLibrary.SetRowItemData, and value-type columns are exposed as Nullable.
''' </summary>
<Global.System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_Task_ConfiguredTask_StepRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_Task_ConfiguredTask_StepDataTable)

    ''' <summary>
    ''' Protected Friend, so only this assembly or derived classes can call it; the table builds
    ''' rows through NewRowFromBuilder.
    ''' </summary>
    Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub

    Public Property ActionData As System.String
        Get
            ' The getter fetches the cell through GetItemData using the column from the typed
            ' table, so it always reads the table's currently bound column.
            Return FENSALIXDataTypeConverter.Convert(Of System.String)(Me.GetItemData(Me.Table.ActionDataColumn))
        End Get
        Set(value As System.String)
            ' The setter passes the value, including Nothing, to SetRowItemData together with the
            ' row and the column.
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ActionDataColumn, value)
        End Set
    End Property

    Public Property ActionDescription As System.String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.String)(Me.GetItemData(Me.Table.ActionDescriptionColumn))
        End Get
        Set(value As System.String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ActionDescriptionColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Value-type columns are exposed as Nullable, so callers must test HasValue before using the
    ''' Guid.
    ''' </summary>
    Public Property ActionID As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(Me.GetItemData(Me.Table.ActionIDColumn))
        End Get
        Set(value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ActionIDColumn, value)
        End Set
    End Property

    Public Property ActionType As System.String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.String)(Me.GetItemData(Me.Table.ActionTypeColumn))
        End Get
        Set(value As System.String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ActionTypeColumn, value)
        End Set
    End Property

    Public Property ActionTypeID As System.Nullable(Of TaskActionType)
        Get
            ' The converter turns the stored Int32 into the TaskActionType enumeration, and the
            ' setter passes the enumeration value back.
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of TaskActionType))(Me.GetItemData(Me.Table.ActionTypeIDColumn))
        End Get
        Set(value As System.Nullable(Of TaskActionType))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ActionTypeIDColumn, value)
        End Set
    End Property

    Public Property ConfiguredTaskID As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(Me.GetItemData(Me.Table.ConfiguredTaskIDColumn))
        End Get
        Set(value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ConfiguredTaskIDColumn, value)
        End Set
    End Property

    Public Property ConfiguredTaskStepID As System.Nullable(Of System.Guid)
        Get
            ' This property is Nullable like the other value-type properties, even though the key
            ' column itself rejects DBNull.
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(Me.GetItemData(Me.Table.ConfiguredTaskStepIDColumn))
        End Get
        Set(value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ConfiguredTaskStepIDColumn, value)
        End Set
    End Property

    Public Property CreatedBy As System.String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.String)(Me.GetItemData(Me.Table.CreatedByColumn))
        End Get
        Set(value As System.String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CreatedByColumn, value)
        End Set
    End Property

    Public Property CreatedDate As System.Nullable(Of System.DateTime)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.DateTime))(Me.GetItemData(Me.Table.CreatedDateColumn))
        End Get
        Set(value As System.Nullable(Of System.DateTime))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CreatedDateColumn, value)
        End Set
    End Property

    Public Property Description As System.String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.String)(Me.GetItemData(Me.Table.DescriptionColumn))
        End Get
        Set(value As System.String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DescriptionColumn, value)
        End Set
    End Property

    Public Property ExecutionOrder As System.Nullable(Of System.Int32)
        Get
            ' The value can be Nothing even though the column is DBIsRequired, because this table
            ' does not disallow DBNull for it.
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Int32))(Me.GetItemData(Me.Table.ExecutionOrderColumn))
        End Get
        Set(value As System.Nullable(Of System.Int32))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ExecutionOrderColumn, value)
        End Set
    End Property

    Public Property IsEnabled As System.Nullable(Of System.Boolean)
        Get
            ' IsEnabled and ShouldContinueToNextStepWhenError are Nullable booleans, so treating
            ' Nothing as False or True is the caller's choice.
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Boolean))(Me.GetItemData(Me.Table.IsEnabledColumn))
        End Get
        Set(value As System.Nullable(Of System.Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsEnabledColumn, value)
        End Set
    End Property

    Public Property LastModifiedBy As System.String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.String)(Me.GetItemData(Me.Table.LastModifiedByColumn))
        End Get
        Set(value As System.String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedByColumn, value)
        End Set
    End Property

    Public Property LastModifiedDate As System.Nullable(Of System.DateTime)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.DateTime))(Me.GetItemData(Me.Table.LastModifiedDateColumn))
        End Get
        Set(value As System.Nullable(Of System.DateTime))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedDateColumn, value)
        End Set
    End Property

    Public Property ShouldContinueToNextStepWhenError As System.Nullable(Of System.Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Boolean))(Me.GetItemData(Me.Table.ShouldContinueToNextStepWhenErrorColumn))
        End Get
        Set(value As System.Nullable(Of System.Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ShouldContinueToNextStepWhenErrorColumn, value)
        End Set
    End Property

    Public Property TriggerDataSourceLinkID As System.Nullable(Of System.Guid)
        Get
            ' A step may carry no trigger link, in which case this property returns a Nullable
            ' Guid without a value.
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(Me.GetItemData(Me.Table.TriggerDataSourceLinkIDColumn))
        End Get
        Set(value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.TriggerDataSourceLinkIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Gives a readable label for the row, preferring the action description and otherwise using
    ''' the execution order.
    ''' </summary>
    Public Overrides Function GetRowDescription() As String
        ' Len returns 0 for Nothing as well as for an empty string, so both cases take the
        ' fallback.
        If (Len(ActionDescription) = 0) Then
            ' With ActionDescription Nothing and ExecutionOrder 3, the result is the converter's
            ' string form of 3; any non-empty ActionDescription skips this line and uses the base
            ' description.
            Return FENSALIXDataTypeConverter.Convert(Of String)(ExecutionOrder)
        End If
        Return MyBase.GetRowDescription()
    End Function

End Class
