' Builds the schema of a typed DataTable for queued script history records. The constructor calls
' InitClass, which creates each of the 21 columns with its .NET type, a fixed GUID and flags, adds
' them in a set order, makes QueuedScriptHistoryID the primary key, and then calls InitVars.
' InitVars looks each column field up again by name and reapplies the same GUID and flags, but
' only when the ConfiguredTaskID field points at a column outside this table. The accessor
' properties hand these fields to callers: some re-resolve by name on demand, and the rest return
' the field as stored. Rows are built as the typed row class through NewRowFromBuilder, and
' FindByQueuedScriptHistoryID looks them up through the primary key.
Option Strict On
Option Explicit On

''' <summary>
''' Step-into in the debugger passes over every member of this class rather than entering it.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()>
Public Class baseFENSALIX_Task_QueuedScriptHistoryDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_Task_QueuedScriptHistoryRow, DataAccess.FENSALIXDataTableAdapter)

    ''' <summary>
    ''' There is one field per column. For each field, the name string must be the same in
    ''' InitClass, in InitVars and, where one exists, in the lazy lookup of its accessor, because
    ''' InitVars and those accessors rebind the field by that string.
    ''' </summary>
    Private columnConfiguredTaskID As FENSALIXDataColumn
    Private columnCreatedBy As FENSALIXDataColumn
    Private columnDataSourceLinkID As FENSALIXDataColumn
    Private columnDuration As FENSALIXDataColumn
    Private columnEndDate As FENSALIXDataColumn
    Private columnErrorText As FENSALIXDataColumn
    Private columnInfoText As FENSALIXDataColumn
    Private columnQueuedDate As FENSALIXDataColumn
    Private columnQueuedScriptHistoryID As FENSALIXDataColumn
    Private columnQueuedTaskHistoryID As FENSALIXDataColumn
    Private columnQueuedTaskID As FENSALIXDataColumn
    Private columnRowDescription As FENSALIXDataColumn
    Private columnRowPrimaryKeyValue As FENSALIXDataColumn
    Private columnScript As FENSALIXDataColumn
    Private columnScriptDefinitionID As FENSALIXDataColumn
    Private columnScriptName As FENSALIXDataColumn
    Private columnScriptType As FENSALIXDataColumn
    Private columnScriptTypeID As FENSALIXDataColumn
    Private columnStartDate As FENSALIXDataColumn
    Private columnStatus As FENSALIXDataColumn
    Private columnStatusID As FENSALIXDataColumn

    ''' <summary>
    ''' Each column change is passed straight to the base implementation, and nothing is added here;
    ''' it is the place to hook per-column logic for this table.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    ''' <summary>
    ''' The table name passed to the base must stay "FENSALIX_Task_QueuedScriptHistory". InitClass
    ''' must run here so every column field is set before any accessor or InitVars reads it.
    ''' </summary>
    Friend Sub New()
        MyBase.New("FENSALIX_Task_QueuedScriptHistory")
        InitClass()
    End Sub

    ''' <summary>
    ''' This is a fixed identifier for the table's data source. A fresh Guid is parsed on every
    ''' call, but the value never changes, and Guid compares by value, so callers can compare
    ''' results with equality.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID() As Guid
        Get
            Return New Guid("ded7b9a7-cfde-454c-8e2f-a95c5187f45d")
        End Get
    End Property

    ''' <summary>
    ''' This is a lazy accessor. If the field is Nothing, or holds a column whose Table is some
    ''' other table, it is fetched again by name through FindColumn and cached before being
    ''' returned. ConfiguredTaskID, CreatedBy, DataSourceLinkID, EndDate, QueuedTaskID,
    ''' RowPrimaryKeyValue and ScriptTypeID use this pattern.
    ''' </summary>
    Public ReadOnly Property ConfiguredTaskIDColumn() As FENSALIXDataColumn
        Get
            ' OrElse short-circuits, so .Table is only read when the field is not Nothing.
            If Me.columnConfiguredTaskID Is Nothing OrElse Not (Me.columnConfiguredTaskID.Table Is Me) Then
                Me.columnConfiguredTaskID = CType(Me.FindColumn("ConfiguredTaskID", True), FENSALIXDataColumn)
            End If
            Return Me.columnConfiguredTaskID
        End Get
    End Property

    Public ReadOnly Property CreatedByColumn() As FENSALIXDataColumn
        Get
            If Me.columnCreatedBy Is Nothing OrElse Not (Me.columnCreatedBy.Table Is Me) Then
                Me.columnCreatedBy = CType(Me.FindColumn("CreatedBy", True), FENSALIXDataColumn)
            End If
            Return Me.columnCreatedBy
        End Get
    End Property

    Public ReadOnly Property DataSourceLinkIDColumn() As FENSALIXDataColumn
        Get
            If Me.columnDataSourceLinkID Is Nothing OrElse Not (Me.columnDataSourceLinkID.Table Is Me) Then
                Me.columnDataSourceLinkID = CType(Me.FindColumn("DataSourceLinkID", True), FENSALIXDataColumn)
            End If
            Return Me.columnDataSourceLinkID
        End Get
    End Property

    ''' <summary>
    ''' This is a plain accessor. It returns the field exactly as InitClass or InitVars last set it,
    ''' with no check of which table owns the column. If InitVars ran and found no column named
    ''' Duration, this returns Nothing.
    ''' </summary>
    Public ReadOnly Property DurationColumn() As FENSALIXDataColumn
        Get
            Return Me.columnDuration
        End Get
    End Property

    ''' <summary>
    ''' This uses the same lazy re-resolve as ConfiguredTaskIDColumn, so it always yields a column
    ''' owned by this table at the moment of the call.
    ''' </summary>
    Public ReadOnly Property EndDateColumn() As FENSALIXDataColumn
        Get
            If Me.columnEndDate Is Nothing OrElse Not (Me.columnEndDate.Table Is Me) Then
                Me.columnEndDate = CType(Me.FindColumn("EndDate", True), FENSALIXDataColumn)
            End If
            Return Me.columnEndDate
        End Get
    End Property

    ''' <summary>
    ''' This returns the stored field with no ownership check, like DurationColumn.
    ''' </summary>
    Public ReadOnly Property ErrorTextColumn() As FENSALIXDataColumn
        Get
            Return Me.columnErrorText
        End Get
    End Property

    Public ReadOnly Property InfoTextColumn() As FENSALIXDataColumn
        Get
            Return Me.columnInfoText
        End Get
    End Property

    Public ReadOnly Property QueuedDateColumn() As FENSALIXDataColumn
        Get
            Return Me.columnQueuedDate
        End Get
    End Property

    Public ReadOnly Property QueuedScriptHistoryIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnQueuedScriptHistoryID
        End Get
    End Property

    Public ReadOnly Property QueuedTaskHistoryIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnQueuedTaskHistoryID
        End Get
    End Property

    ''' <summary>
    ''' QueuedTaskID is optional (DBIsRequired False). Its accessor still re-resolves by name if the
    ''' cached column belongs to another table.
    ''' </summary>
    Public ReadOnly Property QueuedTaskIDColumn() As FENSALIXDataColumn
        Get
            If Me.columnQueuedTaskID Is Nothing OrElse Not (Me.columnQueuedTaskID.Table Is Me) Then
                Me.columnQueuedTaskID = CType(Me.FindColumn("QueuedTaskID", True), FENSALIXDataColumn)
            End If
            Return Me.columnQueuedTaskID
        End Get
    End Property

    Public ReadOnly Property RowDescriptionColumn() As FENSALIXDataColumn
        Get
            Return Me.columnRowDescription
        End Get
    End Property

    ''' <summary>
    ''' RowPrimaryKeyValue is a string column capped at 128 characters in InitClass. This accessor
    ''' re-resolves it lazily.
    ''' </summary>
    Public ReadOnly Property RowPrimaryKeyValueColumn() As FENSALIXDataColumn
        Get
            If Me.columnRowPrimaryKeyValue Is Nothing OrElse Not (Me.columnRowPrimaryKeyValue.Table Is Me) Then
                Me.columnRowPrimaryKeyValue = CType(Me.FindColumn("RowPrimaryKeyValue", True), FENSALIXDataColumn)
            End If
            Return Me.columnRowPrimaryKeyValue
        End Get
    End Property

    ''' <summary>
    ''' Script is one of the columns InitClass marks DBIsRequired True. This accessor returns the
    ''' stored field directly.
    ''' </summary>
    Public ReadOnly Property ScriptColumn() As FENSALIXDataColumn
        Get
            Return Me.columnScript
        End Get
    End Property

    Public ReadOnly Property ScriptDefinitionIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnScriptDefinitionID
        End Get
    End Property

    Public ReadOnly Property ScriptNameColumn() As FENSALIXDataColumn
        Get
            Return Me.columnScriptName
        End Get
    End Property

    Public ReadOnly Property ScriptTypeColumn() As FENSALIXDataColumn
        Get
            Return Me.columnScriptType
        End Get
    End Property

    ''' <summary>
    ''' ScriptTypeID is the Int32 column paired with the 20-character ScriptType text column. Only
    ''' the ID accessor does the lazy lookup.
    ''' </summary>
    Public ReadOnly Property ScriptTypeIDColumn() As FENSALIXDataColumn
        Get
            If Me.columnScriptTypeID Is Nothing OrElse Not (Me.columnScriptTypeID.Table Is Me) Then
                Me.columnScriptTypeID = CType(Me.FindColumn("ScriptTypeID", True), FENSALIXDataColumn)
            End If
            Return Me.columnScriptTypeID
        End Get
    End Property

    Public ReadOnly Property StartDateColumn() As FENSALIXDataColumn
        Get
            Return Me.columnStartDate
        End Get
    End Property

    Public ReadOnly Property StatusColumn() As FENSALIXDataColumn
        Get
            Return Me.columnStatus
        End Get
    End Property

    ''' <summary>
    ''' StatusID is an Int32 column marked DBIsRequired True. It is returned as stored.
    ''' </summary>
    Public ReadOnly Property StatusIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnStatusID
        End Get
    End Property

    ''' <summary>
    ''' This rebinds every column field to the column of the same name in this table's Columns
    ''' collection and reapplies its source GUID, its ColumnType and its DBIsRequired flag. It does
    ''' not reapply MaxLength or AllowDBNull, so those stay as they are on the column that is found.
    ''' </summary>
    Public Overrides Sub InitVars()
        ' The whole rebind depends on one sentinel column. When InitClass calls this method,
        ' ConfiguredTaskID was just added to this table, so the test is False and the body is
        ' skipped. The body runs only when that field refers to a column owned by some other
        ' table.
        If Me.columnConfiguredTaskID.Table IsNot Me Then
            ' The DataColumnCollection string indexer returns Nothing for an unknown name, which
            ' is why each assignment is followed by an IsNot Nothing check. A missing column
            ' leaves its field set to Nothing, and its metadata is skipped.
            Me.columnConfiguredTaskID = CType(Me.Columns("ConfiguredTaskID"), FENSALIXDataColumn)
            If Me.columnConfiguredTaskID IsNot Nothing Then
                ' This GUID must stay identical to the one passed for the same column in
                ' InitClass. If only one of the two is changed, a column's identity differs
                ' depending on which path set it.
                Me.columnConfiguredTaskID.DataSourceColumnID = New System.Guid("3cc7a0df-6b32-4b7a-bc6f-ace71c679cd1")
                Me.columnConfiguredTaskID.ColumnType = ColumnType.DBColumn
                Me.columnConfiguredTaskID.DBIsRequired = False
            End If
            Me.columnCreatedBy = CType(Me.Columns("CreatedBy"), FENSALIXDataColumn)
            If Me.columnCreatedBy IsNot Nothing Then
                Me.columnCreatedBy.DataSourceColumnID = New System.Guid("edc63967-0697-4350-957b-2464f8521622")
                Me.columnCreatedBy.ColumnType = ColumnType.DBColumn
                Me.columnCreatedBy.DBIsRequired = False
            End If
            Me.columnDataSourceLinkID = CType(Me.Columns("DataSourceLinkID"), FENSALIXDataColumn)
            If Me.columnDataSourceLinkID IsNot Nothing Then
                Me.columnDataSourceLinkID.DataSourceColumnID = New System.Guid("d49abd67-01b7-4625-8950-918f9e21eae2")
                Me.columnDataSourceLinkID.ColumnType = ColumnType.DBColumn
                Me.columnDataSourceLinkID.DBIsRequired = False
            End If
            Me.columnDuration = CType(Me.Columns("Duration"), FENSALIXDataColumn)
            If Me.columnDuration IsNot Nothing Then
                Me.columnDuration.DataSourceColumnID = New System.Guid("e2f66cd4-ff1a-4976-bbd4-c1b833e804e4")
                Me.columnDuration.ColumnType = ColumnType.DBColumn
                Me.columnDuration.DBIsRequired = False
            End If
            Me.columnEndDate = CType(Me.Columns("EndDate"), FENSALIXDataColumn)
            If Me.columnEndDate IsNot Nothing Then
                Me.columnEndDate.DataSourceColumnID = New System.Guid("4ec35f38-2165-475b-8b5d-7a486865fc7a")
                Me.columnEndDate.ColumnType = ColumnType.DBColumn
                Me.columnEndDate.DBIsRequired = False
            End If
            Me.columnErrorText = CType(Me.Columns("ErrorText"), FENSALIXDataColumn)
            If Me.columnErrorText IsNot Nothing Then
                Me.columnErrorText.DataSourceColumnID = New System.Guid("18b287ae-3e31-45bc-a5d8-f2d631af5c4f")
                Me.columnErrorText.ColumnType = ColumnType.DBColumn
                Me.columnErrorText.DBIsRequired = False
            End If
            Me.columnInfoText = CType(Me.Columns("InfoText"), FENSALIXDataColumn)
            If Me.columnInfoText IsNot Nothing Then
                Me.columnInfoText.DataSourceColumnID = New System.Guid("51277097-b40f-48ba-9b0c-c524d1d95bd1")
                Me.columnInfoText.ColumnType = ColumnType.DBColumn
                Me.columnInfoText.DBIsRequired = False
            End If
            Me.columnQueuedDate = CType(Me.Columns("QueuedDate"), FENSALIXDataColumn)
            If Me.columnQueuedDate IsNot Nothing Then
                Me.columnQueuedDate.DataSourceColumnID = New System.Guid("66eaba47-a695-4a87-a736-c540a0e36c36")
                Me.columnQueuedDate.ColumnType = ColumnType.DBColumn
                ' QueuedDate is required here, the same as in InitClass. The required columns are
                ' QueuedDate, QueuedScriptHistoryID, QueuedTaskHistoryID, Script,
                ' ScriptDefinitionID and StatusID, and both methods must keep this set in step.
                Me.columnQueuedDate.DBIsRequired = True
            End If
            Me.columnQueuedScriptHistoryID = CType(Me.Columns("QueuedScriptHistoryID"), FENSALIXDataColumn)
            If Me.columnQueuedScriptHistoryID IsNot Nothing Then
                Me.columnQueuedScriptHistoryID.DataSourceColumnID = New System.Guid("8677bae5-7ce0-40f1-a3ca-415ec416726c")
                Me.columnQueuedScriptHistoryID.ColumnType = ColumnType.DBColumn
                ' DBIsRequired is a separate flag from AllowDBNull. Of the required columns, only
                ' this key column also has AllowDBNull set to False, in InitClass.
                Me.columnQueuedScriptHistoryID.DBIsRequired = True
            End If
            Me.columnQueuedTaskHistoryID = CType(Me.Columns("QueuedTaskHistoryID"), FENSALIXDataColumn)
            If Me.columnQueuedTaskHistoryID IsNot Nothing Then
                Me.columnQueuedTaskHistoryID.DataSourceColumnID = New System.Guid("f6cebb0d-aa23-4333-8b44-21f76220f114")
                Me.columnQueuedTaskHistoryID.ColumnType = ColumnType.DBColumn
                Me.columnQueuedTaskHistoryID.DBIsRequired = True
            End If
            Me.columnQueuedTaskID = CType(Me.Columns("QueuedTaskID"), FENSALIXDataColumn)
            If Me.columnQueuedTaskID IsNot Nothing Then
                Me.columnQueuedTaskID.DataSourceColumnID = New System.Guid("21046f3b-0804-4e57-add4-0fbafd1be239")
                Me.columnQueuedTaskID.ColumnType = ColumnType.DBColumn
                Me.columnQueuedTaskID.DBIsRequired = False
            End If
            Me.columnRowDescription = CType(Me.Columns("RowDescription"), FENSALIXDataColumn)
            If Me.columnRowDescription IsNot Nothing Then
                Me.columnRowDescription.DataSourceColumnID = New System.Guid("17c1ac39-1044-4feb-9345-c0eea96e54df")
                Me.columnRowDescription.ColumnType = ColumnType.DBColumn
                Me.columnRowDescription.DBIsRequired = False
            End If
            Me.columnRowPrimaryKeyValue = CType(Me.Columns("RowPrimaryKeyValue"), FENSALIXDataColumn)
            If Me.columnRowPrimaryKeyValue IsNot Nothing Then
                Me.columnRowPrimaryKeyValue.DataSourceColumnID = New System.Guid("31644235-ba6c-4ad7-a6f5-d29d9ef1f83a")
                Me.columnRowPrimaryKeyValue.ColumnType = ColumnType.DBColumn
                Me.columnRowPrimaryKeyValue.DBIsRequired = False
            End If
            Me.columnScript = CType(Me.Columns("Script"), FENSALIXDataColumn)
            If Me.columnScript IsNot Nothing Then
                Me.columnScript.DataSourceColumnID = New System.Guid("da2e0b71-a266-4982-be77-5aa16d707675")
                Me.columnScript.ColumnType = ColumnType.DBColumn
                ' Script is required even though it has no MaxLength, so script text of any length
                ' is accepted in memory.
                Me.columnScript.DBIsRequired = True
            End If
            Me.columnScriptDefinitionID = CType(Me.Columns("ScriptDefinitionID"), FENSALIXDataColumn)
            If Me.columnScriptDefinitionID IsNot Nothing Then
                Me.columnScriptDefinitionID.DataSourceColumnID = New System.Guid("27a8a8b5-6c5a-4823-adfe-7eeb52d151c5")
                Me.columnScriptDefinitionID.ColumnType = ColumnType.DBColumn
                Me.columnScriptDefinitionID.DBIsRequired = True
            End If
            Me.columnScriptName = CType(Me.Columns("ScriptName"), FENSALIXDataColumn)
            If Me.columnScriptName IsNot Nothing Then
                Me.columnScriptName.DataSourceColumnID = New System.Guid("8d4de7bc-0183-4422-85fb-3195c930da44")
                Me.columnScriptName.ColumnType = ColumnType.DBColumn
                Me.columnScriptName.DBIsRequired = False
            End If
            Me.columnScriptType = CType(Me.Columns("ScriptType"), FENSALIXDataColumn)
            If Me.columnScriptType IsNot Nothing Then
                Me.columnScriptType.DataSourceColumnID = New System.Guid("cf4efc29-221f-4362-ab4c-f09a23cd70eb")
                Me.columnScriptType.ColumnType = ColumnType.DBColumn
                Me.columnScriptType.DBIsRequired = False
            End If
            Me.columnScriptTypeID = CType(Me.Columns("ScriptTypeID"), FENSALIXDataColumn)
            If Me.columnScriptTypeID IsNot Nothing Then
                Me.columnScriptTypeID.DataSourceColumnID = New System.Guid("18f9bd48-58b7-4dab-8f17-74f1ff1d5410")
                Me.columnScriptTypeID.ColumnType = ColumnType.DBColumn
                Me.columnScriptTypeID.DBIsRequired = False
            End If
            Me.columnStartDate = CType(Me.Columns("StartDate"), FENSALIXDataColumn)
            If Me.columnStartDate IsNot Nothing Then
                Me.columnStartDate.DataSourceColumnID = New System.Guid("c3d96d03-a3d1-4d1c-a7df-5afe207a7242")
                Me.columnStartDate.ColumnType = ColumnType.DBColumn
                Me.columnStartDate.DBIsRequired = False
            End If
            Me.columnStatus = CType(Me.Columns("Status"), FENSALIXDataColumn)
            If Me.columnStatus IsNot Nothing Then
                Me.columnStatus.DataSourceColumnID = New System.Guid("b29314ef-2b8f-474e-a638-d667b8cb09c2")
                Me.columnStatus.ColumnType = ColumnType.DBColumn
                Me.columnStatus.DBIsRequired = False
            End If
            Me.columnStatusID = CType(Me.Columns("StatusID"), FENSALIXDataColumn)
            If Me.columnStatusID IsNot Nothing Then
                Me.columnStatusID.DataSourceColumnID = New System.Guid("ad6638b9-b3d7-4b8d-999a-2001c40b17c1")
                Me.columnStatusID.ColumnType = ColumnType.DBColumn
                ' StatusID is the last column, ordinal 20. Adding a column means adding matching
                ' blocks here and in InitClass, and an accessor.
                Me.columnStatusID.DBIsRequired = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' This creates the schema once per instance. The columns are added in the listed order, which
    ''' fixes the ordinals: ConfiguredTaskID is 0, CreatedBy is 1, and so on up to StatusID at 20.
    ''' Code that reads row values by index depends on this order.
    ''' </summary>
    Private Sub InitClass()
        ' This sets a base-class flag before any column is created.
        Me.CanRemoveColumnsNotNeeded = True
        ' Each column is built with its name, its .NET type and its fixed source GUID. That GUID
        ' must match the one InitVars assigns to the same name.
        Me.columnConfiguredTaskID = New FENSALIXDataColumn("ConfiguredTaskID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("3cc7a0df-6b32-4b7a-bc6f-ace71c679cd1"))
        ' The column is added to the collection before its ColumnType and DBIsRequired are set, so
        ' it already belongs to this table when those properties are written.
        Me.Columns.Add(Me.columnConfiguredTaskID)
        Me.columnConfiguredTaskID.ColumnType = ColumnType.DBColumn
        Me.columnConfiguredTaskID.DBIsRequired = False
        Me.columnCreatedBy = New FENSALIXDataColumn("CreatedBy", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("edc63967-0697-4350-957b-2464f8521622"))
        Me.Columns.Add(Me.columnCreatedBy)
        Me.columnCreatedBy.ColumnType = ColumnType.DBColumn
        Me.columnCreatedBy.DBIsRequired = False
        ' DataColumn.MaxLength is enforced on assignment: a 51-character CreatedBy value is
        ' rejected with an exception, while 50 characters are accepted.
        Me.columnCreatedBy.MaxLength = 50
        Me.columnDataSourceLinkID = New FENSALIXDataColumn("DataSourceLinkID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("d49abd67-01b7-4625-8950-918f9e21eae2"))
        Me.Columns.Add(Me.columnDataSourceLinkID)
        Me.columnDataSourceLinkID.ColumnType = ColumnType.DBColumn
        Me.columnDataSourceLinkID.DBIsRequired = False
        ' Duration is typed Decimal, so fractional values are kept exactly rather than rounded to
        ' binary floating point.
        Me.columnDuration = New FENSALIXDataColumn("Duration", GetType(System.Decimal), Nothing, System.Data.MappingType.Element, New System.Guid("e2f66cd4-ff1a-4976-bbd4-c1b833e804e4"))
        Me.Columns.Add(Me.columnDuration)
        Me.columnDuration.ColumnType = ColumnType.DBColumn
        Me.columnDuration.DBIsRequired = False
        ' EndDate and StartDate are optional DateTime columns, while QueuedDate is required. A row
        ' can be queued before it has a start or end.
        Me.columnEndDate = New FENSALIXDataColumn("EndDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("4ec35f38-2165-475b-8b5d-7a486865fc7a"))
        Me.Columns.Add(Me.columnEndDate)
        Me.columnEndDate.ColumnType = ColumnType.DBColumn
        Me.columnEndDate.DBIsRequired = False
        Me.columnErrorText = New FENSALIXDataColumn("ErrorText", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("18b287ae-3e31-45bc-a5d8-f2d631af5c4f"))
        Me.Columns.Add(Me.columnErrorText)
        Me.columnErrorText.ColumnType = ColumnType.DBColumn
        Me.columnErrorText.DBIsRequired = False
        Me.columnInfoText = New FENSALIXDataColumn("InfoText", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("51277097-b40f-48ba-9b0c-c524d1d95bd1"))
        Me.Columns.Add(Me.columnInfoText)
        Me.columnInfoText.ColumnType = ColumnType.DBColumn
        Me.columnInfoText.DBIsRequired = False
        Me.columnQueuedDate = New FENSALIXDataColumn("QueuedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("66eaba47-a695-4a87-a736-c540a0e36c36"))
        Me.Columns.Add(Me.columnQueuedDate)
        Me.columnQueuedDate.ColumnType = ColumnType.DBColumn
        Me.columnQueuedDate.DBIsRequired = True
        ' QueuedScriptHistoryID is the key column. It is a Guid, required, and made non-nullable
        ' on the next lines, then used as the primary key below.
        Me.columnQueuedScriptHistoryID = New FENSALIXDataColumn("QueuedScriptHistoryID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("8677bae5-7ce0-40f1-a3ca-415ec416726c"))
        Me.Columns.Add(Me.columnQueuedScriptHistoryID)
        Me.columnQueuedScriptHistoryID.ColumnType = ColumnType.DBColumn
        Me.columnQueuedScriptHistoryID.DBIsRequired = True
        ' Of all the columns, only this one sets AllowDBNull False in InitClass, so storing DBNull
        ' in it fails at once. The other required columns still accept DBNull in memory.
        Me.columnQueuedScriptHistoryID.AllowDBNull = False
        Me.columnQueuedTaskHistoryID = New FENSALIXDataColumn("QueuedTaskHistoryID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("f6cebb0d-aa23-4333-8b44-21f76220f114"))
        Me.Columns.Add(Me.columnQueuedTaskHistoryID)
        Me.columnQueuedTaskHistoryID.ColumnType = ColumnType.DBColumn
        Me.columnQueuedTaskHistoryID.DBIsRequired = True
        Me.columnQueuedTaskID = New FENSALIXDataColumn("QueuedTaskID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("21046f3b-0804-4e57-add4-0fbafd1be239"))
        Me.Columns.Add(Me.columnQueuedTaskID)
        Me.columnQueuedTaskID.ColumnType = ColumnType.DBColumn
        Me.columnQueuedTaskID.DBIsRequired = False
        Me.columnRowDescription = New FENSALIXDataColumn("RowDescription", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("17c1ac39-1044-4feb-9345-c0eea96e54df"))
        Me.Columns.Add(Me.columnRowDescription)
        Me.columnRowDescription.ColumnType = ColumnType.DBColumn
        Me.columnRowDescription.DBIsRequired = False
        ' RowDescription is limited to 255 characters. Longer text must be trimmed before
        ' assignment, or the assignment throws.
        Me.columnRowDescription.MaxLength = 255
        Me.columnRowPrimaryKeyValue = New FENSALIXDataColumn("RowPrimaryKeyValue", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("31644235-ba6c-4ad7-a6f5-d29d9ef1f83a"))
        Me.Columns.Add(Me.columnRowPrimaryKeyValue)
        Me.columnRowPrimaryKeyValue.ColumnType = ColumnType.DBColumn
        Me.columnRowPrimaryKeyValue.DBIsRequired = False
        ' RowPrimaryKeyValue stores a key as text of up to 128 characters, whatever type the
        ' original key has.
        Me.columnRowPrimaryKeyValue.MaxLength = 128
        Me.columnScript = New FENSALIXDataColumn("Script", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("da2e0b71-a266-4982-be77-5aa16d707675"))
        Me.Columns.Add(Me.columnScript)
        Me.columnScript.ColumnType = ColumnType.DBColumn
        Me.columnScript.DBIsRequired = True
        Me.columnScriptDefinitionID = New FENSALIXDataColumn("ScriptDefinitionID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("27a8a8b5-6c5a-4823-adfe-7eeb52d151c5"))
        Me.Columns.Add(Me.columnScriptDefinitionID)
        Me.columnScriptDefinitionID.ColumnType = ColumnType.DBColumn
        Me.columnScriptDefinitionID.DBIsRequired = True
        Me.columnScriptName = New FENSALIXDataColumn("ScriptName", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("8d4de7bc-0183-4422-85fb-3195c930da44"))
        Me.Columns.Add(Me.columnScriptName)
        Me.columnScriptName.ColumnType = ColumnType.DBColumn
        Me.columnScriptName.DBIsRequired = False
        ' ScriptName has a 128-character cap, the same cap as RowPrimaryKeyValue.
        Me.columnScriptName.MaxLength = 128
        Me.columnScriptType = New FENSALIXDataColumn("ScriptType", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("cf4efc29-221f-4362-ab4c-f09a23cd70eb"))
        Me.Columns.Add(Me.columnScriptType)
        Me.columnScriptType.ColumnType = ColumnType.DBColumn
        Me.columnScriptType.DBIsRequired = False
        ' ScriptType holds at most 20 characters, which is the tightest cap in the table.
        Me.columnScriptType.MaxLength = 20
        Me.columnScriptTypeID = New FENSALIXDataColumn("ScriptTypeID", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New System.Guid("18f9bd48-58b7-4dab-8f17-74f1ff1d5410"))
        Me.Columns.Add(Me.columnScriptTypeID)
        Me.columnScriptTypeID.ColumnType = ColumnType.DBColumn
        Me.columnScriptTypeID.DBIsRequired = False
        Me.columnStartDate = New FENSALIXDataColumn("StartDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("c3d96d03-a3d1-4d1c-a7df-5afe207a7242"))
        Me.Columns.Add(Me.columnStartDate)
        Me.columnStartDate.ColumnType = ColumnType.DBColumn
        Me.columnStartDate.DBIsRequired = False
        Me.columnStatus = New FENSALIXDataColumn("Status", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("b29314ef-2b8f-474e-a638-d667b8cb09c2"))
        Me.Columns.Add(Me.columnStatus)
        Me.columnStatus.ColumnType = ColumnType.DBColumn
        Me.columnStatus.DBIsRequired = False
        ' Status text is capped at 50 characters, while its paired StatusID column is an Int32
        ' that is required.
        Me.columnStatus.MaxLength = 50
        Me.columnStatusID = New FENSALIXDataColumn("StatusID", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New System.Guid("ad6638b9-b3d7-4b8d-999a-2001c40b17c1"))
        Me.Columns.Add(Me.columnStatusID)
        Me.columnStatusID.ColumnType = ColumnType.DBColumn
        Me.columnStatusID.DBIsRequired = True
        ' A UniqueConstraint built with isPrimaryKey True also sets the table's PrimaryKey to
        ' QueuedScriptHistoryID. This is what lets Rows.Find work in FindByQueuedScriptHistoryID,
        ' and adding a second row with a duplicate ID throws a ConstraintException.
        Me.Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_Task_QueuedScriptHistory", New System.Data.DataColumn() {Me.columnQueuedScriptHistoryID}, True))
        ' InitVars must be called last, after every column exists. Because ConfiguredTaskID is
        ' already owned by this table at this point, its guard skips the rebind during
        ' construction.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' The DataTable calls this to create each row, so every row in Rows is the typed row class,
    ''' and the cast in FindByQueuedScriptHistoryID is valid.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New FENSALIX_Task_QueuedScriptHistoryRow(builder)
    End Function

    ''' <summary>
    ''' This is a primary-key lookup over the rows currently loaded, not a database query.
    ''' </summary>
    Public Function FindByQueuedScriptHistoryID(ByVal QueuedScriptHistoryID As Guid) As FENSALIX_Task_QueuedScriptHistoryRow
        ' Rows.Find takes one value per primary-key column, here a single Guid. It returns Nothing
        ' when no loaded row has that ID, so callers must test for Nothing.
        Return CType(Rows.Find(New Object() {QueuedScriptHistoryID}), FENSALIX_Task_QueuedScriptHistoryRow)
    End Function

    ''' <summary>
    ''' This is a fixed GUID for the link from this table to the task status table. It is shared and
    ''' needs no instance, and no relation is created in this class.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_Task_QueuedScriptHistoryToFENSALIX_Task_Status() As System.Guid
        Get
            Return New System.Guid("6f3e754b-d0cc-43f8-bbd5-5b706dfcfe2d")
        End Get
    End Property

End Class
