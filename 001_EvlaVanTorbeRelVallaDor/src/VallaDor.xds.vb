'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<System.Diagnostics.DebuggerStepThrough()>  _
Public Class baseFENSALIX_ActionLogDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_ActionLogRow, FENSALIX_ActionLogDataTableAdapter)
    
    ''' <summary>
    ''' Each column field is assigned in InitClass. InitVars reassigns all nine by name when the
    ''' cached ActionContext column no longer belongs to this table. The getters for ActionContext,
    ''' Comments, RowsUpdated, TablesUpdated and ValuesUpdated also re-resolve their own field on
    ''' demand.
    ''' </summary>
    Private columnActionContext As FENSALIXDataColumn
    
    Private columnActionedBy As FENSALIXDataColumn
    
    Private columnActionedDate As FENSALIXDataColumn
    
    Private columnActionLogID As FENSALIXDataColumn
    
    Private columnComments As FENSALIXDataColumn
    
    ''' <summary>
    ''' RowsUpdated, TablesUpdated and ValuesUpdated are Integer columns, and the row class exposes
    ''' them as Nullable(Of Integer).
    ''' </summary>
    Private columnRowsUpdated As FENSALIXDataColumn
    
    Private columnStatus As FENSALIXDataColumn
    
    Private columnTablesUpdated As FENSALIXDataColumn
    
    Private columnValuesUpdated As FENSALIXDataColumn
    
    ''' <summary>
    ''' The override only forwards to the base handler, so column changes get exactly the base
    ''' classes' handling. If per-table logic is added here, keep the MyBase call, or that base
    ''' handling stops running for this table.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub
    
    ''' <summary>
    ''' The base constructor receives the table name before InitClass runs, so the named table
    ''' exists before any column or constraint is added to it.
    ''' </summary>
    Friend Sub New()
        MyBase.New("FENSALIX_ActionLog")
        Me.InitClass
    End Sub
    
    ''' <summary>
    ''' The value is fixed for this table and differs from the one returned by the ActionLogRow
    ''' table. A new Guid object is built on each call, but Guid compares by value, so repeated
    ''' calls compare equal.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID() As Guid
        Get
            Return New Guid("5b928935-e088-4f26-b3d6-752c4ffe4dcb")
        End Get
    End Property
    
    ''' <summary>
    ''' When the field is Nothing, or its column's Table is some other table object, the column is
    ''' looked up again by name. The getter therefore never hands back a column owned by another
    ''' table.
    ''' </summary>
    Public ReadOnly Property ActionContextColumn() As FENSALIXDataColumn
        Get
            ' The Is test checks object identity, so a column with the same name in a copy of this
            ' table does not pass it.
            If (Me.columnActionContext Is Nothing OrElse Not(Me.columnActionContext.Table Is Me)) Then
                Me.columnActionContext = Me.FindColumn("ActionContext", true)
            End If
            Return Me.columnActionContext
        End Get
    End Property
    
    ''' <summary>
    ''' The cached field is returned with no Table check or lookup, so it relies on InitClass or
    ''' InitVars having set it for this table.
    ''' </summary>
    Public ReadOnly Property ActionedByColumn() As FENSALIXDataColumn
        Get
            Return Me.columnActionedBy
        End Get
    End Property
    
    Public ReadOnly Property ActionedDateColumn() As FENSALIXDataColumn
        Get
            Return Me.columnActionedDate
        End Get
    End Property
    
    Public ReadOnly Property ActionLogIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnActionLogID
        End Get
    End Property
    
    Public ReadOnly Property CommentsColumn() As FENSALIXDataColumn
        Get
            If (Me.columnComments Is Nothing OrElse Not(Me.columnComments.Table Is Me)) Then
                Me.columnComments = Me.FindColumn("Comments", true)
            End If
            Return Me.columnComments
        End Get
    End Property
    
    Public ReadOnly Property RowsUpdatedColumn() As FENSALIXDataColumn
        Get
            If (Me.columnRowsUpdated Is Nothing OrElse Not(Me.columnRowsUpdated.Table Is Me)) Then
                Me.columnRowsUpdated = Me.FindColumn("RowsUpdated", true)
            End If
            Return Me.columnRowsUpdated
        End Get
    End Property
    
    ''' <summary>
    ''' Like ActionedBy, ActionedDate and ActionLogID, this getter returns the field as stored, with
    ''' no lookup by name.
    ''' </summary>
    Public ReadOnly Property StatusColumn() As FENSALIXDataColumn
        Get
            Return Me.columnStatus
        End Get
    End Property
    
    Public ReadOnly Property TablesUpdatedColumn() As FENSALIXDataColumn
        Get
            If (Me.columnTablesUpdated Is Nothing OrElse Not(Me.columnTablesUpdated.Table Is Me)) Then
                Me.columnTablesUpdated = Me.FindColumn("TablesUpdated", true)
            End If
            Return Me.columnTablesUpdated
        End Get
    End Property
    
    Public ReadOnly Property ValuesUpdatedColumn() As FENSALIXDataColumn
        Get
            If (Me.columnValuesUpdated Is Nothing OrElse Not(Me.columnValuesUpdated.Table Is Me)) Then
                Me.columnValuesUpdated = Me.FindColumn("ValuesUpdated", true)
            End If
            Return Me.columnValuesUpdated
        End Get
    End Property
    
    ''' <summary>
    ''' Only columnActionContext decides whether anything runs: if its Table is this table, every
    ''' field is taken as current and left alone. At the end of InitClass every column has just been
    ''' added, so the test is false there and the body is skipped. When the body does run, each
    ''' field is fetched from Columns by name and, if found, gets DataSourceColumnID, ColumnType and
    ''' DBIsRequired again. MaxLength and AllowDBNull are not reapplied here.
    ''' </summary>
    Public Overrides Sub InitVars()
        ' columnActionContext must already be set when this runs, because its Table is read with
        ' no Nothing check first.
        If (Me.columnActionContext.Table IsNot Me) Then
            ' Columns(name) yields Nothing for a name the table lacks, so the If below leaves that
            ' field Nothing instead of setting metadata on it.
            Me.columnActionContext = CType(Me.Columns("ActionContext"), FENSALIXDataColumn)
            If (Not(Me.columnActionContext) Is Nothing) Then
                ' This Guid is the same one InitClass passes to the constructor for this column,
                ' so a refresh keeps the column's identifier unchanged.
                Me.columnActionContext.DataSourceColumnID = New Guid("bf4bc138-dcd3-4888-80b0-f334cf95adaa")
                Me.columnActionContext.ColumnType = New System.Nullable(Of ColumnType)(CType(1, ColumnType))
                Me.columnActionContext.DBIsRequired = New System.Nullable(Of Boolean)(false)
            End If
            Me.columnActionedBy = CType(Me.Columns("ActionedBy"), FENSALIXDataColumn)
            If (Not(Me.columnActionedBy) Is Nothing) Then
                Me.columnActionedBy.DataSourceColumnID = New Guid("7892423c-aa9e-4942-a6e8-dcd2e5e6786b")
                Me.columnActionedBy.ColumnType = New System.Nullable(Of ColumnType)(CType(1, ColumnType))
                ' DBIsRequired here matches InitClass: True for ActionedBy, ActionedDate,
                ' ActionLogID and Status, and False for the other five.
                Me.columnActionedBy.DBIsRequired = New System.Nullable(Of Boolean)(true)
            End If
            Me.columnActionedDate = CType(Me.Columns("ActionedDate"), FENSALIXDataColumn)
            If (Not(Me.columnActionedDate) Is Nothing) Then
                Me.columnActionedDate.DataSourceColumnID = New Guid("2f73d6bb-3460-4ae2-8b34-227d6afe9240")
                Me.columnActionedDate.ColumnType = New System.Nullable(Of ColumnType)(CType(1, ColumnType))
                Me.columnActionedDate.DBIsRequired = New System.Nullable(Of Boolean)(true)
            End If
            Me.columnActionLogID = CType(Me.Columns("ActionLogID"), FENSALIXDataColumn)
            If (Not(Me.columnActionLogID) Is Nothing) Then
                Me.columnActionLogID.DataSourceColumnID = New Guid("6b119e0b-14a6-4926-9d1b-62c30520e494")
                Me.columnActionLogID.ColumnType = New System.Nullable(Of ColumnType)(CType(1, ColumnType))
                Me.columnActionLogID.DBIsRequired = New System.Nullable(Of Boolean)(true)
            End If
            Me.columnComments = CType(Me.Columns("Comments"), FENSALIXDataColumn)
            If (Not(Me.columnComments) Is Nothing) Then
                Me.columnComments.DataSourceColumnID = New Guid("be83c3e4-4507-4d85-96c5-a82d1a49bba4")
                Me.columnComments.ColumnType = New System.Nullable(Of ColumnType)(CType(1, ColumnType))
                Me.columnComments.DBIsRequired = New System.Nullable(Of Boolean)(false)
            End If
            Me.columnRowsUpdated = CType(Me.Columns("RowsUpdated"), FENSALIXDataColumn)
            If (Not(Me.columnRowsUpdated) Is Nothing) Then
                Me.columnRowsUpdated.DataSourceColumnID = New Guid("17f21fd6-be57-435e-b290-b34125c39382")
                Me.columnRowsUpdated.ColumnType = New System.Nullable(Of ColumnType)(CType(1, ColumnType))
                Me.columnRowsUpdated.DBIsRequired = New System.Nullable(Of Boolean)(false)
            End If
            Me.columnStatus = CType(Me.Columns("Status"), FENSALIXDataColumn)
            If (Not(Me.columnStatus) Is Nothing) Then
                Me.columnStatus.DataSourceColumnID = New Guid("dee94ef4-5714-47ac-8e3e-5326e35aa5c0")
                Me.columnStatus.ColumnType = New System.Nullable(Of ColumnType)(CType(1, ColumnType))
                Me.columnStatus.DBIsRequired = New System.Nullable(Of Boolean)(true)
            End If
            Me.columnTablesUpdated = CType(Me.Columns("TablesUpdated"), FENSALIXDataColumn)
            If (Not(Me.columnTablesUpdated) Is Nothing) Then
                Me.columnTablesUpdated.DataSourceColumnID = New Guid("99a9a6eb-c8ba-4ae9-a63f-dc7129319fab")
                Me.columnTablesUpdated.ColumnType = New System.Nullable(Of ColumnType)(CType(1, ColumnType))
                Me.columnTablesUpdated.DBIsRequired = New System.Nullable(Of Boolean)(false)
            End If
            Me.columnValuesUpdated = CType(Me.Columns("ValuesUpdated"), FENSALIXDataColumn)
            If (Not(Me.columnValuesUpdated) Is Nothing) Then
                Me.columnValuesUpdated.DataSourceColumnID = New Guid("e0956a4f-5b2a-4757-a062-d5f9fec0c6d4")
                Me.columnValuesUpdated.ColumnType = New System.Nullable(Of ColumnType)(CType(1, ColumnType))
                Me.columnValuesUpdated.DBIsRequired = New System.Nullable(Of Boolean)(false)
            End If
        End If
    End Sub
    
    ''' <summary>
    ''' Builds the nine columns in a fixed order. Each is created with its name, CLR type and Guid,
    ''' added to Columns, and then given ColumnType, DBIsRequired and any MaxLength. The primary key
    ''' constraint is added only after every column exists, and InitVars is called last.
    ''' </summary>
    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = true
        Me.columnActionContext = New FENSALIXDataColumn("ActionContext", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("bf4bc138-dcd3-4888-80b0-f334cf95adaa"))
        Me.Columns.Add(Me.columnActionContext)
        Me.columnActionContext.ColumnType = New System.Nullable(Of ColumnType)(CType(1, ColumnType))
        Me.columnActionContext.DBIsRequired = New System.Nullable(Of Boolean)(false)
        ' With MaxLength 100, assigning a 101-character string to ActionContext makes ADO.NET
        ' raise an ArgumentException.
        Me.columnActionContext.MaxLength = 100
        Me.columnActionedBy = New FENSALIXDataColumn("ActionedBy", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("7892423c-aa9e-4942-a6e8-dcd2e5e6786b"))
        Me.Columns.Add(Me.columnActionedBy)
        Me.columnActionedBy.ColumnType = New System.Nullable(Of ColumnType)(CType(1, ColumnType))
        Me.columnActionedBy.DBIsRequired = New System.Nullable(Of Boolean)(true)
        ' ActionedBy accepts at most 50 characters.
        Me.columnActionedBy.MaxLength = 50
        ' Date and Guid columns get no MaxLength, because ADO.NET applies that limit only to
        ' string columns.
        Me.columnActionedDate = New FENSALIXDataColumn("ActionedDate", GetType(Date), Nothing, System.Data.MappingType.Element, New Guid("2f73d6bb-3460-4ae2-8b34-227d6afe9240"))
        Me.Columns.Add(Me.columnActionedDate)
        Me.columnActionedDate.ColumnType = New System.Nullable(Of ColumnType)(CType(1, ColumnType))
        Me.columnActionedDate.DBIsRequired = New System.Nullable(Of Boolean)(true)
        Me.columnActionLogID = New FENSALIXDataColumn("ActionLogID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("6b119e0b-14a6-4926-9d1b-62c30520e494"))
        Me.Columns.Add(Me.columnActionLogID)
        Me.columnActionLogID.ColumnType = New System.Nullable(Of ColumnType)(CType(1, ColumnType))
        Me.columnActionLogID.DBIsRequired = New System.Nullable(Of Boolean)(true)
        ' ActionLogID is the only column here that rejects DBNull in memory. DBIsRequired True on
        ' ActionedBy, ActionedDate and Status does not change AllowDBNull, which stays at the
        ' ADO.NET default of True, so those columns still accept DBNull in this DataTable.
        Me.columnActionLogID.AllowDBNull = false
        ' Comments has no MaxLength, so a string of any length is accepted.
        Me.columnComments = New FENSALIXDataColumn("Comments", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("be83c3e4-4507-4d85-96c5-a82d1a49bba4"))
        Me.Columns.Add(Me.columnComments)
        Me.columnComments.ColumnType = New System.Nullable(Of ColumnType)(CType(1, ColumnType))
        Me.columnComments.DBIsRequired = New System.Nullable(Of Boolean)(false)
        Me.columnRowsUpdated = New FENSALIXDataColumn("RowsUpdated", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("17f21fd6-be57-435e-b290-b34125c39382"))
        Me.Columns.Add(Me.columnRowsUpdated)
        Me.columnRowsUpdated.ColumnType = New System.Nullable(Of ColumnType)(CType(1, ColumnType))
        Me.columnRowsUpdated.DBIsRequired = New System.Nullable(Of Boolean)(false)
        Me.columnStatus = New FENSALIXDataColumn("Status", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("dee94ef4-5714-47ac-8e3e-5326e35aa5c0"))
        Me.Columns.Add(Me.columnStatus)
        Me.columnStatus.ColumnType = New System.Nullable(Of ColumnType)(CType(1, ColumnType))
        Me.columnStatus.DBIsRequired = New System.Nullable(Of Boolean)(true)
        ' Status is capped at 20 characters, so a 21-character value raises an ArgumentException.
        Me.columnStatus.MaxLength = 20
        Me.columnTablesUpdated = New FENSALIXDataColumn("TablesUpdated", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("99a9a6eb-c8ba-4ae9-a63f-dc7129319fab"))
        Me.Columns.Add(Me.columnTablesUpdated)
        Me.columnTablesUpdated.ColumnType = New System.Nullable(Of ColumnType)(CType(1, ColumnType))
        Me.columnTablesUpdated.DBIsRequired = New System.Nullable(Of Boolean)(false)
        Me.columnValuesUpdated = New FENSALIXDataColumn("ValuesUpdated", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("e0956a4f-5b2a-4757-a062-d5f9fec0c6d4"))
        Me.Columns.Add(Me.columnValuesUpdated)
        Me.columnValuesUpdated.ColumnType = New System.Nullable(Of ColumnType)(CType(1, ColumnType))
        Me.columnValuesUpdated.DBIsRequired = New System.Nullable(Of Boolean)(false)
        ' A UniqueConstraint created with isPrimaryKey True becomes the table's PrimaryKey. Adding
        ' a second row with an ActionLogID already present raises a ConstraintException, and
        ' FindByActionLogID depends on this key.
        Me.Constraints.Add(New UniqueConstraint("PK_FENSALIX_ActionLog", New DataColumn() {Me.columnActionLogID}, true))
        ' InitVars runs last. Every column has just been added to this table, so its Table check
        ' is false and nothing changes here.
        Me.InitVars
    End Sub
    
    ''' <summary>
    ''' DataTable calls this for every row it creates, so all rows of this table carry the typed
    ''' properties of FENSALIX_ActionLogRow.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New FENSALIX_ActionLogRow(builder)
    End Function
    
    ''' <summary>
    ''' This returns Nothing when no row has the given ID. The cast holds because NewRowFromBuilder
    ''' creates every row as FENSALIX_ActionLogRow.
    ''' </summary>
    Public Function FindByActionLogID(ByVal ActionLogID As Guid) As FENSALIX_ActionLogRow
        ' Rows.Find searches the primary key set at the end of InitClass, and the one-element
        ' array matches that single key column.
        Return CType(Me.Rows.Find(New Object() {ActionLogID}),FENSALIX_ActionLogRow)
    End Function
    
    ''' <summary>
    ''' The same Guid is returned by the property of the same name on
    ''' baseFENSALIX_ActionLogRowDataTable, so both tables identify the link by one value.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_ActionLogRowToFENSALIX_ActionLog() As Guid
        Get
            Return New Guid("f610d9fa-406f-4816-8636-db54e421c9db")
        End Get
    End Property
End Class

'''<summary>
'''Represents strongly named DataRow class.
'''</summary>
<System.Diagnostics.DebuggerStepThrough()>  _
Public Class FENSALIX_ActionLogRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_ActionLogDataTable)
    
    ''' <summary>
    ''' Only the owning table constructs rows, through a DataRowBuilder; Protected Friend keeps
    ''' other code from building one directly.
    ''' </summary>
    Protected Friend Sub New(ByVal rb As DataRowBuilder)
        MyBase.New(rb)
    End Sub
    
    ''' <summary>
    ''' Reads fetch the raw cell with GetItemData and convert it to the property type with
    ''' FENSALIXDataTypeConverter. Writes go through FENSALIXDataSetLibrary.SetRowItemData rather
    ''' than the row indexer, so every typed set takes the same library path. The 100-character
    ''' MaxLength from InitClass still applies.
    ''' </summary>
    Public Property ActionContext() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ActionContextColumn))
        End Get
        Set
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ActionContextColumn, Value)
        End Set
    End Property
    
    ''' <summary>
    ''' The column is capped at 50 characters, and its DBIsRequired is True, but the DataTable still
    ''' allows DBNull for it.
    ''' </summary>
    Public Property ActionedBy() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ActionedByColumn))
        End Get
        Set
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ActionedByColumn, Value)
        End Set
    End Property
    
    ''' <summary>
    ''' A Date column is exposed as Nullable(Of Date), so the property type can hold no value for an
    ''' empty cell; the conversion itself is left to FENSALIXDataTypeConverter.
    ''' </summary>
    Public Property ActionedDate() As Nullable(Of Date)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Date))(Me.GetItemData(Me.Table.ActionedDateColumn))
        End Get
        Set
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ActionedDateColumn, Value)
        End Set
    End Property
    
    ''' <summary>
    ''' This is the primary key column. Setting it to a Guid already used by another row of the
    ''' table conflicts with the unique constraint added in InitClass.
    ''' </summary>
    Public Property ActionLogID() As Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.GetItemData(Me.Table.ActionLogIDColumn))
        End Get
        Set
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ActionLogIDColumn, Value)
        End Set
    End Property
    
    Public Property Comments() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.CommentsColumn))
        End Get
        Set
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CommentsColumn, Value)
        End Set
    End Property
    
    ''' <summary>
    ''' Integer columns use Nullable(Of Integer), so the property type can represent a missing count
    ''' as well as zero.
    ''' </summary>
    Public Property RowsUpdated() As Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Integer))(Me.GetItemData(Me.Table.RowsUpdatedColumn))
        End Get
        Set
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.RowsUpdatedColumn, Value)
        End Set
    End Property
    
    ''' <summary>
    ''' Values longer than 20 characters are rejected by the MaxLength set in InitClass.
    ''' </summary>
    Public Property Status() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.StatusColumn))
        End Get
        Set
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.StatusColumn, Value)
        End Set
    End Property
    
    Public Property TablesUpdated() As Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Integer))(Me.GetItemData(Me.Table.TablesUpdatedColumn))
        End Get
        Set
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.TablesUpdatedColumn, Value)
        End Set
    End Property
    
    Public Property ValuesUpdated() As Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Integer))(Me.GetItemData(Me.Table.ValuesUpdatedColumn))
        End Get
        Set
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ValuesUpdatedColumn, Value)
        End Set
    End Property
End Class

''' <summary>
''' Wraps baseFENSALIX_ActionLogRowDataTable. It switches off audit recording, leaves metadata
''' defaults empty and forwards the select-text hook to the base, while all column and key setup
''' stays in the base class.
''' </summary>
Public Class FENSALIX_ActionLogRowDataTable
    Inherits baseFENSALIX_ActionLogRowDataTable
    
    ''' <summary>
    ''' The public constructor is marked Obsolete so that callers get a warning pointing them to
    ''' FENSALIXObjectFactory.
    ''' </summary>
    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>  _
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' The Boolean is never read. This overload differs only in signature, so a subclass can call a
    ''' constructor that has no Obsolete attribute and raises no warning.
    ''' </summary>
    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Passes the built select text straight to the base, so behavior is unchanged until logic is
    ''' added before or after this call.
    ''' </summary>
    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub
    
    ''' <summary>
    ''' Returns False, so whatever the base classes do when this flag is True is not done for this
    ''' table.
    ''' </summary>
    Public Overrides ReadOnly Property ShouldRecordAuditTrail() As Boolean
        Get
            Return false
        End Get
    End Property
    
    ''' <summary>
    ''' The body is empty and the base is not called, so no values are placed into a new row from
    ''' metadata for this table.
    ''' </summary>
    Public Overrides Sub DefaultValuesFromMetaData(ByVal Row As FENSALIXDataRow)
    End Sub
End Class

'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<System.Diagnostics.DebuggerStepThrough()>  _
Public Class baseFENSALIX_ActionLogRowDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_ActionLogRowRow, FENSALIX_ActionLogRowDataTableAdapter)
    
    ''' <summary>
    ''' These six fields are set in InitClass and reassigned only by InitVars. No getter below
    ''' re-resolves them by name.
    ''' </summary>
    Private columnActionLogID As FENSALIXDataColumn
    
    Private columnActionLogRowID As FENSALIXDataColumn
    
    Private columnDataSourceID As FENSALIXDataColumn
    
    Private columnRowDescription As FENSALIXDataColumn
    
    Private columnRowPrimaryKeyValue As FENSALIXDataColumn
    
    Private columnTableName As FENSALIXDataColumn
    
    ''' <summary>
    ''' Forwards to the base handler only; dropping the MyBase call would skip the base classes'
    ''' column-change handling for this table.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub
    
    ''' <summary>
    ''' The table name is given to the base before InitClass adds the columns and the primary key.
    ''' </summary>
    Friend Sub New()
        MyBase.New("FENSALIX_ActionLogRow")
        Me.InitClass
    End Sub
    
    ''' <summary>
    ''' This Guid differs from the DataSourceID of the FENSALIX_ActionLog table, so each table can
    ''' be told apart by this value.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID() As Guid
        Get
            Return New Guid("12c0b5fb-cddb-4d1b-bec3-9fb79c977844")
        End Get
    End Property
    
    ''' <summary>
    ''' Unlike several getters on the ActionLog table, every column getter here returns its field
    ''' with no Table check, so each one depends on InitClass or InitVars having set it.
    ''' </summary>
    Public ReadOnly Property ActionLogIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnActionLogID
        End Get
    End Property
    
    Public ReadOnly Property ActionLogRowIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnActionLogRowID
        End Get
    End Property
    
    Public ReadOnly Property DataSourceIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnDataSourceID
        End Get
    End Property
    
    Public ReadOnly Property RowDescriptionColumn() As FENSALIXDataColumn
        Get
            Return Me.columnRowDescription
        End Get
    End Property
    
    Public ReadOnly Property RowPrimaryKeyValueColumn() As FENSALIXDataColumn
        Get
            Return Me.columnRowPrimaryKeyValue
        End Get
    End Property
    
    Public ReadOnly Property TableNameColumn() As FENSALIXDataColumn
        Get
            Return Me.columnTableName
        End Get
    End Property
    
    ''' <summary>
    ''' As on the ActionLog table, one column gates the refresh. If columnActionLogID still belongs
    ''' to this table, nothing is touched; when it does not, all six columns are fetched by name and
    ''' get their Guid, ColumnType and DBIsRequired again. InitClass calls this right after adding
    ''' the columns, so the body is skipped there.
    ''' </summary>
    Public Overrides Sub InitVars()
        ' columnActionLogID must be set before this call, because its Table is read without a
        ' Nothing check.
        If (Me.columnActionLogID.Table IsNot Me) Then
            ' A missing name yields Nothing here, and the If that follows skips the metadata for
            ' that column.
            Me.columnActionLogID = CType(Me.Columns("ActionLogID"), FENSALIXDataColumn)
            If (Not(Me.columnActionLogID) Is Nothing) Then
                Me.columnActionLogID.DataSourceColumnID = New Guid("0074fc7d-cdba-492f-b9a1-c55584fd87c4")
                Me.columnActionLogID.ColumnType = New System.Nullable(Of ColumnType)(CType(1, ColumnType))
                Me.columnActionLogID.DBIsRequired = New System.Nullable(Of Boolean)(true)
            End If
            Me.columnActionLogRowID = CType(Me.Columns("ActionLogRowID"), FENSALIXDataColumn)
            If (Not(Me.columnActionLogRowID) Is Nothing) Then
                Me.columnActionLogRowID.DataSourceColumnID = New Guid("860a7b4b-0558-4011-9c51-b882b241503f")
                Me.columnActionLogRowID.ColumnType = New System.Nullable(Of ColumnType)(CType(1, ColumnType))
                Me.columnActionLogRowID.DBIsRequired = New System.Nullable(Of Boolean)(true)
            End If
            Me.columnDataSourceID = CType(Me.Columns("DataSourceID"), FENSALIXDataColumn)
            If (Not(Me.columnDataSourceID) Is Nothing) Then
                Me.columnDataSourceID.DataSourceColumnID = New Guid("a480e5f3-9bbc-4e41-b10a-bcb31effa5ee")
                Me.columnDataSourceID.ColumnType = New System.Nullable(Of ColumnType)(CType(1, ColumnType))
                Me.columnDataSourceID.DBIsRequired = New System.Nullable(Of Boolean)(true)
            End If
            Me.columnRowDescription = CType(Me.Columns("RowDescription"), FENSALIXDataColumn)
            If (Not(Me.columnRowDescription) Is Nothing) Then
                Me.columnRowDescription.DataSourceColumnID = New Guid("39e6d1db-5a86-4fc8-a891-6873d196793f")
                Me.columnRowDescription.ColumnType = New System.Nullable(Of ColumnType)(CType(1, ColumnType))
                Me.columnRowDescription.DBIsRequired = New System.Nullable(Of Boolean)(false)
            End If
            Me.columnRowPrimaryKeyValue = CType(Me.Columns("RowPrimaryKeyValue"), FENSALIXDataColumn)
            If (Not(Me.columnRowPrimaryKeyValue) Is Nothing) Then
                Me.columnRowPrimaryKeyValue.DataSourceColumnID = New Guid("48059413-76d3-4496-a530-dd8acdfcc799")
                Me.columnRowPrimaryKeyValue.ColumnType = New System.Nullable(Of ColumnType)(CType(1, ColumnType))
                Me.columnRowPrimaryKeyValue.DBIsRequired = New System.Nullable(Of Boolean)(true)
            End If
            Me.columnTableName = CType(Me.Columns("TableName"), FENSALIXDataColumn)
            If (Not(Me.columnTableName) Is Nothing) Then
                Me.columnTableName.DataSourceColumnID = New Guid("fc18f97f-4411-49d5-80a0-8a44f4f4fe78")
                Me.columnTableName.ColumnType = New System.Nullable(Of ColumnType)(CType(1, ColumnType))
                Me.columnTableName.DBIsRequired = New System.Nullable(Of Boolean)(true)
            End If
        End If
    End Sub
    
    ''' <summary>
    ''' Builds six columns, each created, added to Columns and then given its metadata, before the
    ''' primary key constraint is added and InitVars runs. Every column except RowDescription has
    ''' DBIsRequired True.
    ''' </summary>
    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = true
        ' ActionLogID has DBIsRequired True but keeps the ADO.NET default AllowDBNull True, so a
        ' row with no ActionLogID is still accepted in memory.
        Me.columnActionLogID = New FENSALIXDataColumn("ActionLogID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("0074fc7d-cdba-492f-b9a1-c55584fd87c4"))
        Me.Columns.Add(Me.columnActionLogID)
        Me.columnActionLogID.ColumnType = New System.Nullable(Of ColumnType)(CType(1, ColumnType))
        Me.columnActionLogID.DBIsRequired = New System.Nullable(Of Boolean)(true)
        Me.columnActionLogRowID = New FENSALIXDataColumn("ActionLogRowID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("860a7b4b-0558-4011-9c51-b882b241503f"))
        Me.Columns.Add(Me.columnActionLogRowID)
        Me.columnActionLogRowID.ColumnType = New System.Nullable(Of ColumnType)(CType(1, ColumnType))
        Me.columnActionLogRowID.DBIsRequired = New System.Nullable(Of Boolean)(true)
        ' ActionLogRowID is the only column here that rejects DBNull, as needed for the primary
        ' key below.
        Me.columnActionLogRowID.AllowDBNull = false
        Me.columnDataSourceID = New FENSALIXDataColumn("DataSourceID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("a480e5f3-9bbc-4e41-b10a-bcb31effa5ee"))
        Me.Columns.Add(Me.columnDataSourceID)
        Me.columnDataSourceID.ColumnType = New System.Nullable(Of ColumnType)(CType(1, ColumnType))
        Me.columnDataSourceID.DBIsRequired = New System.Nullable(Of Boolean)(true)
        Me.columnRowDescription = New FENSALIXDataColumn("RowDescription", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("39e6d1db-5a86-4fc8-a891-6873d196793f"))
        Me.Columns.Add(Me.columnRowDescription)
        Me.columnRowDescription.ColumnType = New System.Nullable(Of ColumnType)(CType(1, ColumnType))
        Me.columnRowDescription.DBIsRequired = New System.Nullable(Of Boolean)(false)
        ' RowDescription is optional and capped at 255 characters.
        Me.columnRowDescription.MaxLength = 255
        Me.columnRowPrimaryKeyValue = New FENSALIXDataColumn("RowPrimaryKeyValue", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("48059413-76d3-4496-a530-dd8acdfcc799"))
        Me.Columns.Add(Me.columnRowPrimaryKeyValue)
        Me.columnRowPrimaryKeyValue.ColumnType = New System.Nullable(Of ColumnType)(CType(1, ColumnType))
        Me.columnRowPrimaryKeyValue.DBIsRequired = New System.Nullable(Of Boolean)(true)
        ' RowPrimaryKeyValue is stored as text of up to 100 characters. For example, a Guid
        ' written in its 36-character hyphenated form fits, while a 101-character string raises an
        ' ArgumentException.
        Me.columnRowPrimaryKeyValue.MaxLength = 100
        Me.columnTableName = New FENSALIXDataColumn("TableName", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("fc18f97f-4411-49d5-80a0-8a44f4f4fe78"))
        Me.Columns.Add(Me.columnTableName)
        Me.columnTableName.ColumnType = New System.Nullable(Of ColumnType)(CType(1, ColumnType))
        Me.columnTableName.DBIsRequired = New System.Nullable(Of Boolean)(true)
        ' TableName is capped at 128 characters.
        Me.columnTableName.MaxLength = 128
        ' This constraint makes ActionLogRowID the PrimaryKey, so a duplicate ActionLogRowID
        ' raises a ConstraintException and FindByActionLogRowID can use Rows.Find.
        Me.Constraints.Add(New UniqueConstraint("PK_FENSALIX_ActionLogRow", New DataColumn() {Me.columnActionLogRowID}, true))
        Me.InitVars
    End Sub
    
    ''' <summary>
    ''' DataTable calls this for each new row, so every row of this table is a
    ''' FENSALIX_ActionLogRowRow.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New FENSALIX_ActionLogRowRow(builder)
    End Function
    
    Public Function FindByActionLogRowID(ByVal ActionLogRowID As Guid) As FENSALIX_ActionLogRowRow
        ' Returns Nothing when no row has this key. The lookup uses the single-column primary key
        ' from InitClass.
        Return CType(Me.Rows.Find(New Object() {ActionLogRowID}),FENSALIX_ActionLogRowRow)
    End Function
    
    ''' <summary>
    ''' This Guid names the link from the value entries to this table. It differs from the link this
    ''' table has to FENSALIX_ActionLog.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_ActionLogRowValueToFENSALIX_ActionLogRow() As Guid
        Get
            Return New Guid("c92dbd03-7f37-4d1b-b0e8-33d10e96b050")
        End Get
    End Property
    
    ''' <summary>
    ''' This must stay equal to the same-named property on baseFENSALIX_ActionLogDataTable, since
    ''' both return the one link value.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_ActionLogRowToFENSALIX_ActionLog() As Guid
        Get
            Return New Guid("f610d9fa-406f-4816-8636-db54e421c9db")
        End Get
    End Property
End Class

'''<summary>
'''Represents strongly named DataRow class.
'''</summary>
<System.Diagnostics.DebuggerStepThrough()>  _
Public Class FENSALIX_ActionLogRowRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_ActionLogRowDataTable)
    
    ''' <summary>
    ''' Only the owning table builds rows, through a DataRowBuilder.
    ''' </summary>
    Protected Friend Sub New(ByVal rb As DataRowBuilder)
        MyBase.New(rb)
    End Sub
    
    ''' <summary>
    ''' Holds the ActionLogID of an entry in the action log table. No DataRelation or foreign key
    ''' constraint is created in this table, so nothing here checks that the Guid exists there.
    ''' </summary>
    Public Property ActionLogID() As Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.GetItemData(Me.Table.ActionLogIDColumn))
        End Get
        Set
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ActionLogIDColumn, Value)
        End Set
    End Property
    
    ''' <summary>
    ''' This is the primary key, so it must be unique in the table and cannot be DBNull in memory.
    ''' </summary>
    Public Property ActionLogRowID() As Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.GetItemData(Me.Table.ActionLogRowIDColumn))
        End Get
        Set
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ActionLogRowIDColumn, Value)
        End Set
    End Property
    
    ''' <summary>
    ''' The column is required by DBIsRequired, but AllowDBNull stays at its default, so DBNull is
    ''' not rejected in memory.
    ''' </summary>
    Public Property DataSourceID() As Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.GetItemData(Me.Table.DataSourceIDColumn))
        End Get
        Set
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceIDColumn, Value)
        End Set
    End Property
    
    ''' <summary>
    ''' Reads use GetItemData plus the converter, and writes use SetRowItemData, the same pattern as
    ''' every other property in both row classes.
    ''' </summary>
    Public Property RowDescription() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.RowDescriptionColumn))
        End Get
        Set
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.RowDescriptionColumn, Value)
        End Set
    End Property
    
    ''' <summary>
    ''' Because the column is a String, a key of any type has to be written as text, and the
    ''' 100-character MaxLength still applies.
    ''' </summary>
    Public Property RowPrimaryKeyValue() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.RowPrimaryKeyValueColumn))
        End Get
        Set
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.RowPrimaryKeyValueColumn, Value)
        End Set
    End Property
    
    ''' <summary>
    ''' TableName values longer than 128 characters are rejected by the MaxLength set in InitClass.
    ''' </summary>
    Public Property TableName() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.TableNameColumn))
        End Get
        Set
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.TableNameColumn, Value)
        End Set
    End Property
End Class

''' <summary>
''' Same shape as FENSALIX_ActionLogRowDataTable: audit recording is off, metadata defaults are
''' empty, and all column setup comes from baseFENSALIX_ActionLogRowValueDataTable.
''' </summary>
Public Class FENSALIX_ActionLogRowValueDataTable
    Inherits baseFENSALIX_ActionLogRowValueDataTable
    
    ''' <summary>
    ''' The Obsolete attribute makes every direct New call raise a warning that points to
    ''' FENSALIXObjectFactory.
    ''' </summary>
    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>  _
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' The Boolean is ignored; this overload exists only so a subclass can construct the table
    ''' without the Obsolete warning.
    ''' </summary>
    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' A plain pass-through to the base, kept as the place to add handling of the built select
    ''' text.
    ''' </summary>
    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub
    
    ''' <summary>
    ''' Returning False turns off, for this table, whatever the base classes do when audit recording
    ''' is requested.
    ''' </summary>
    Public Overrides ReadOnly Property ShouldRecordAuditTrail() As Boolean
        Get
            Return false
        End Get
    End Property
    
    ''' <summary>
    ''' The empty override places no metadata defaults into new rows and does not call the base
    ''' implementation.
    ''' </summary>
    Public Overrides Sub DefaultValuesFromMetaData(ByVal Row As FENSALIXDataRow)
    End Sub
End Class
