''' <summary>
''' Defines a typed data table of nineteen columns keyed by TeamsMessageID, built on a generic base
''' typed by its row and adapter classes. The constructor passes the table name to the base and then
''' runs InitClass. InitClass reuses any column the table already holds under each name and creates
''' the rest with their type, per-column id and settings. It then adds the primary key and calls
''' InitVars, which rebinds the column fields by name when they point at another table. The column
''' properties either re-resolve their field the same way or return it as stored. NewRowFromBuilder
''' makes every row typed, which lets FindByTeamsMessageID look rows up through the primary key, and
''' DebuggerStepThrough makes the debugger step over this code.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseFENSALIX_TeamsMessageDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_TeamsMessageRow, FENSALIX_TeamsMessageDataTableAdapter)

    ''' <summary>
    ''' Cached column references, one per column name. InitClass fills them, and InitVars and
    ''' thirteen of the column properties refresh them by name. The six properties for DataSourceID,
    ''' ReportID, ReportName, RowDescription, RowPrimaryKeyValue and TeamsMessageID return their
    ''' field exactly as last stored.
    ''' </summary>
    Private columnBody As FENSALIXDataColumn
    Private columnCreatedBy As FENSALIXDataColumn
    Private columnCreatedDate As FENSALIXDataColumn
    Private columnDataSourceID As FENSALIXDataColumn
    Private columnDataSourceLinkID As FENSALIXDataColumn
    Private columnDueDate As FENSALIXDataColumn
    Private columnErrorMessage As FENSALIXDataColumn
    Private columnPendingID As FENSALIXDataColumn
    Private columnRecipientAddress As FENSALIXDataColumn
    Private columnReportID As FENSALIXDataColumn
    Private columnReportName As FENSALIXDataColumn
    Private columnRowDescription As FENSALIXDataColumn
    Private columnRowPrimaryKeyValue As FENSALIXDataColumn
    Private columnSendErrorToEmailOnError As FENSALIXDataColumn
    Private columnSentDate As FENSALIXDataColumn
    Private columnTableName As FENSALIXDataColumn
    Private columnTeamsMessageID As FENSALIXDataColumn
    Private columnTeamsMessageStatus As FENSALIXDataColumn
    Private columnTeamsMessageStatusID As FENSALIXDataColumn

    ''' <summary>
    ''' Only forwards to the base, so a column change is handled exactly as the base handles it. Any
    ''' per-column reaction for this table would go after the base call.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(e As DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)

    End Sub


    ''' <summary>
    ''' Friend limits construction to this assembly. The table name passed to the base must stay
    ''' "FENSALIX_TeamsMessage". InitClass runs after the base constructor, so it can find
    ''' columns the base has already set up instead of adding them again.
    ''' </summary>
    Friend Sub New()
        MyBase.New("FENSALIX_TeamsMessage")
        InitClass()

    End Sub

    ''' <summary>
    ''' Reports the fixed id of this table's data source. The literal is parsed on every get, so
    ''' each call returns an equal Guid. The value differs from every per-column id set in
    ''' InitClass.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID() As Guid
        Get
            Return New Guid("4bc1e7e2-8a53-41fd-a04f-ff0d0f5823b0")
        End Get
    End Property

    ''' <summary>
    ''' Lazy, self-healing accessor. If the cached field is Nothing or belongs to another table, it
    ''' looks the column up again by name on this table and stores the result. For example, a field
    ''' left pointing at a column whose Table is a different table instance fails the check and is
    ''' replaced by this table's "Body" column. The lookup passes True, where InitClass passes
    ''' False.
    ''' </summary>
    Public ReadOnly Property BodyColumn() As FENSALIXDataColumn
        Get
            ' OrElse stops evaluation when the field is Nothing, so .Table is never read on a null
            ' reference here.
            If Me.columnBody Is Nothing OrElse Me.columnBody.Table IsNot Me Then
                Me.columnBody = Me.FindColumn("Body", True)
            End If
            Return Me.columnBody
        End Get
    End Property

    ''' <summary>
    ''' Same check-and-refind pattern as BodyColumn, keyed by the literal "CreatedBy". A renamed
    ''' column must have its name changed here and in InitClass alike.
    ''' </summary>
    Public ReadOnly Property CreatedByColumn() As FENSALIXDataColumn
        Get
            If Me.columnCreatedBy Is Nothing OrElse Me.columnCreatedBy.Table IsNot Me Then
                Me.columnCreatedBy = Me.FindColumn("CreatedBy", True)
            End If
            Return Me.columnCreatedBy
        End Get
    End Property

    Public ReadOnly Property CreatedDateColumn() As FENSALIXDataColumn
        Get
            If Me.columnCreatedDate Is Nothing OrElse Me.columnCreatedDate.Table IsNot Me Then
                Me.columnCreatedDate = Me.FindColumn("CreatedDate", True)
            End If
            Return Me.columnCreatedDate
        End Get
    End Property

    ''' <summary>
    ''' Unlike the accessors that re-resolve by name, this returns the field directly with no Table
    ''' check. It can return Nothing or a column of another table until InitClass or InitVars sets
    ''' it.
    ''' </summary>
    Public ReadOnly Property DataSourceIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnDataSourceID
        End Get
    End Property

    ''' <summary>
    ''' Re-resolves by name when the cached field is missing or foreign, as BodyColumn does.
    ''' </summary>
    Public ReadOnly Property DataSourceLinkIDColumn() As FENSALIXDataColumn
        Get
            If Me.columnDataSourceLinkID Is Nothing OrElse Me.columnDataSourceLinkID.Table IsNot Me Then
                Me.columnDataSourceLinkID = Me.FindColumn("DataSourceLinkID", True)
            End If
            Return Me.columnDataSourceLinkID
        End Get
    End Property

    Public ReadOnly Property DueDateColumn() As FENSALIXDataColumn
        Get
            If Me.columnDueDate Is Nothing OrElse Me.columnDueDate.Table IsNot Me Then
                Me.columnDueDate = Me.FindColumn("DueDate", True)
            End If
            Return Me.columnDueDate
        End Get
    End Property

    ''' <summary>
    ''' Re-resolves like BodyColumn. InitClass gives a newly created column of this name a MaxLength
    ''' of 1000.
    ''' </summary>
    Public ReadOnly Property ErrorMessageColumn() As FENSALIXDataColumn
        Get
            If Me.columnErrorMessage Is Nothing OrElse Me.columnErrorMessage.Table IsNot Me Then
                Me.columnErrorMessage = Me.FindColumn("ErrorMessage", True)
            End If
            Return Me.columnErrorMessage
        End Get
    End Property

    Public ReadOnly Property PendingIDColumn() As FENSALIXDataColumn
        Get
            If Me.columnPendingID Is Nothing OrElse Me.columnPendingID.Table IsNot Me Then
                Me.columnPendingID = Me.FindColumn("PendingID", True)
            End If
            Return Me.columnPendingID
        End Get
    End Property

    Public ReadOnly Property RecipientAddressColumn() As FENSALIXDataColumn
        Get
            If Me.columnRecipientAddress Is Nothing OrElse Me.columnRecipientAddress.Table IsNot Me Then
                Me.columnRecipientAddress = Me.FindColumn("RecipientAddress", True)
            End If
            Return Me.columnRecipientAddress
        End Get
    End Property

    ''' <summary>
    ''' Direct return with no lookup, like DataSourceIDColumn. ReportID is one of the five columns
    ''' whose DBIsRequired is set to True.
    ''' </summary>
    Public ReadOnly Property ReportIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnReportID
        End Get
    End Property

    Public ReadOnly Property ReportNameColumn() As FENSALIXDataColumn
        Get
            Return Me.columnReportName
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

    ''' <summary>
    ''' Re-resolves like BodyColumn. The column holds a String of at most 100 characters when
    ''' InitClass creates it.
    ''' </summary>
    Public ReadOnly Property SendErrorToEmailOnErrorColumn() As FENSALIXDataColumn
        Get
            If Me.columnSendErrorToEmailOnError Is Nothing OrElse Me.columnSendErrorToEmailOnError.Table IsNot Me Then
                Me.columnSendErrorToEmailOnError = Me.FindColumn("SendErrorToEmailOnError", True)
            End If
            Return Me.columnSendErrorToEmailOnError
        End Get
    End Property

    Public ReadOnly Property SentDateColumn() As FENSALIXDataColumn
        Get
            If Me.columnSentDate Is Nothing OrElse Me.columnSentDate.Table IsNot Me Then
                Me.columnSentDate = Me.FindColumn("SentDate", True)
            End If
            Return Me.columnSentDate
        End Get
    End Property

    ''' <summary>
    ''' Re-resolves like BodyColumn. InitClass gives a new column of this name a MaxLength of 128.
    ''' </summary>
    Public ReadOnly Property TableNameColumn() As FENSALIXDataColumn
        Get
            If Me.columnTableName Is Nothing OrElse Me.columnTableName.Table IsNot Me Then
                Me.columnTableName = Me.FindColumn("TableName", True)
            End If
            Return Me.columnTableName
        End Get
    End Property

    ''' <summary>
    ''' Direct return of the column that InitClass makes the primary key. FindByTeamsMessageID
    ''' depends on that key, not on this property.
    ''' </summary>
    Public ReadOnly Property TeamsMessageIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnTeamsMessageID
        End Get
    End Property

    ''' <summary>
    ''' Re-resolves like BodyColumn. This is the only column given ColumnType 5, both here in
    ''' InitClass and in InitVars.
    ''' </summary>
    Public ReadOnly Property TeamsMessageStatusColumn() As FENSALIXDataColumn
        Get
            If Me.columnTeamsMessageStatus Is Nothing OrElse Me.columnTeamsMessageStatus.Table IsNot Me Then
                Me.columnTeamsMessageStatus = Me.FindColumn("TeamsMessageStatus", True)
            End If
            Return Me.columnTeamsMessageStatus
        End Get
    End Property

    ''' <summary>
    ''' Re-resolves like BodyColumn. The column is typed Int32 when InitClass creates it, the only
    ''' integer column in the table.
    ''' </summary>
    Public ReadOnly Property TeamsMessageStatusIDColumn() As FENSALIXDataColumn
        Get
            If Me.columnTeamsMessageStatusID Is Nothing OrElse Me.columnTeamsMessageStatusID.Table IsNot Me Then
                Me.columnTeamsMessageStatusID = Me.FindColumn("TeamsMessageStatusID", True)
            End If
            Return Me.columnTeamsMessageStatusID
        End Get
    End Property


    ''' <summary>
    ''' Rebinds all nineteen column fields to the columns of this table by name and reapplies each
    ''' one's id, ColumnType and DBIsRequired. It does not reapply MaxLength or AllowDBNull, which
    ''' only InitClass sets. Only the Body field is tested: when Body already belongs to this table,
    ''' no field is touched, even if another field is stale.
    ''' </summary>
    Public Overrides Sub InitVars()

        ' The whole rebind is gated on this one check, so Body acts as the marker for every field.
        ' The guard reads columnBody.Table without a Nothing check, so columnBody must already be
        ' set, as InitClass does before it calls this method.
        If Not Me.columnBody.Table Is Me Then
            ' The DataColumnCollection name indexer returns Nothing for an unknown name. Each
            ' field can therefore end up Nothing, and the If below then skips that column's
            ' settings.
            Me.columnBody = Me.Columns("Body")
            If (Not (Me.columnBody) Is Nothing) Then
                ' Uses the same per-column id that InitClass gives this column, so the column
                ' carries one id whichever path set it up. Each of the nineteen pairs matches
                ' between the two methods.
                Me.columnBody.DataSourceColumnID = New System.Guid("90eba1c9-a93c-4913-a69a-dfbc9176e94f")
                Me.columnBody.ColumnType = CType(1, System.Nullable(Of ColumnType))
                ' CType of 0 to Nullable(Of Boolean) gives False and 1 gives True. Body is
                ' therefore not marked DB-required.
                Me.columnBody.DBIsRequired = CType(0, System.Nullable(Of Boolean))
            End If
            Me.columnCreatedBy = Me.Columns("CreatedBy")
            If (Not (Me.columnCreatedBy) Is Nothing) Then
                Me.columnCreatedBy.DataSourceColumnID = New System.Guid("2a46a85c-2af6-43f6-91f4-9e8f89cbbfbd")
                Me.columnCreatedBy.ColumnType = CType(1, System.Nullable(Of ColumnType))
                Me.columnCreatedBy.DBIsRequired = CType(0, System.Nullable(Of Boolean))
            End If
            Me.columnCreatedDate = Me.Columns("CreatedDate")
            If (Not (Me.columnCreatedDate) Is Nothing) Then
                Me.columnCreatedDate.DataSourceColumnID = New System.Guid("c8024a2a-1ee6-45ae-b309-7189dbcb4887")
                Me.columnCreatedDate.ColumnType = CType(1, System.Nullable(Of ColumnType))
                Me.columnCreatedDate.DBIsRequired = CType(0, System.Nullable(Of Boolean))
            End If
            Me.columnDataSourceID = Me.Columns("DataSourceID")
            If (Not (Me.columnDataSourceID) Is Nothing) Then
                Me.columnDataSourceID.DataSourceColumnID = New System.Guid("cb6d9c5d-ad7c-4581-b75f-64d92e53f245")
                Me.columnDataSourceID.ColumnType = CType(1, System.Nullable(Of ColumnType))
                ' DBIsRequired is True here. Across the nineteen columns it is True only for
                ' DataSourceID, ReportID, ReportName, RowPrimaryKeyValue and TeamsMessageID.
                Me.columnDataSourceID.DBIsRequired = CType(1, System.Nullable(Of Boolean))
            End If
            Me.columnDataSourceLinkID = Me.Columns("DataSourceLinkID")
            If (Not (Me.columnDataSourceLinkID) Is Nothing) Then
                Me.columnDataSourceLinkID.DataSourceColumnID = New System.Guid("570bbef0-b9d7-4db6-8f65-c54748f332dc")
                Me.columnDataSourceLinkID.ColumnType = CType(1, System.Nullable(Of ColumnType))
                Me.columnDataSourceLinkID.DBIsRequired = CType(0, System.Nullable(Of Boolean))
            End If
            Me.columnDueDate = Me.Columns("DueDate")
            If (Not (Me.columnDueDate) Is Nothing) Then
                Me.columnDueDate.DataSourceColumnID = New System.Guid("1c6638ab-c05e-4119-b4ab-0b95d9cd19b3")
                Me.columnDueDate.ColumnType = CType(1, System.Nullable(Of ColumnType))
                Me.columnDueDate.DBIsRequired = CType(0, System.Nullable(Of Boolean))
            End If
            Me.columnErrorMessage = Me.Columns("ErrorMessage")
            If (Not (Me.columnErrorMessage) Is Nothing) Then
                Me.columnErrorMessage.DataSourceColumnID = New System.Guid("2514fb6f-f5c7-4cdf-bab8-0d2dbdd59934")
                Me.columnErrorMessage.ColumnType = CType(1, System.Nullable(Of ColumnType))
                Me.columnErrorMessage.DBIsRequired = CType(0, System.Nullable(Of Boolean))
            End If
            Me.columnPendingID = Me.Columns("PendingID")
            If (Not (Me.columnPendingID) Is Nothing) Then
                Me.columnPendingID.DataSourceColumnID = New System.Guid("b9155698-9017-4eed-8949-1ab69aa1b616")
                Me.columnPendingID.ColumnType = CType(1, System.Nullable(Of ColumnType))
                Me.columnPendingID.DBIsRequired = CType(0, System.Nullable(Of Boolean))
            End If
            Me.columnRecipientAddress = Me.Columns("RecipientAddress")
            If (Not (Me.columnRecipientAddress) Is Nothing) Then
                Me.columnRecipientAddress.DataSourceColumnID = New System.Guid("35b24d32-32d6-4862-a822-8b3b6a43cda2")
                Me.columnRecipientAddress.ColumnType = CType(1, System.Nullable(Of ColumnType))
                Me.columnRecipientAddress.DBIsRequired = CType(0, System.Nullable(Of Boolean))
            End If
            ' ReportID is rebound and reconfigured like the rest, as a required column with
            ' ColumnType 1.
            Me.columnReportID = Me.Columns("ReportID")
            If (Not (Me.columnReportID) Is Nothing) Then
                Me.columnReportID.DataSourceColumnID = New System.Guid("31fd6c63-82fb-4cfb-87bd-4583ca9efdec")
                Me.columnReportID.ColumnType = CType(1, System.Nullable(Of ColumnType))
                Me.columnReportID.DBIsRequired = CType(1, System.Nullable(Of Boolean))
            End If
            Me.columnReportName = Me.Columns("ReportName")
            If (Not (Me.columnReportName) Is Nothing) Then
                Me.columnReportName.DataSourceColumnID = New System.Guid("fd11b91b-12de-4b93-bfff-d60565401eac")
                Me.columnReportName.ColumnType = CType(1, System.Nullable(Of ColumnType))
                Me.columnReportName.DBIsRequired = CType(1, System.Nullable(Of Boolean))
            End If
            Me.columnRowDescription = Me.Columns("RowDescription")
            If (Not (Me.columnRowDescription) Is Nothing) Then
                Me.columnRowDescription.DataSourceColumnID = New System.Guid("f46d61d7-693d-47ad-ab6a-34fe0248a0ec")
                Me.columnRowDescription.ColumnType = CType(1, System.Nullable(Of ColumnType))
                Me.columnRowDescription.DBIsRequired = CType(0, System.Nullable(Of Boolean))
            End If
            Me.columnRowPrimaryKeyValue = Me.Columns("RowPrimaryKeyValue")
            If (Not (Me.columnRowPrimaryKeyValue) Is Nothing) Then
                Me.columnRowPrimaryKeyValue.DataSourceColumnID = New System.Guid("d467fa81-f3a5-4de9-8ac3-e6d197cc3c52")
                Me.columnRowPrimaryKeyValue.ColumnType = CType(1, System.Nullable(Of ColumnType))
                Me.columnRowPrimaryKeyValue.DBIsRequired = CType(1, System.Nullable(Of Boolean))
            End If
            Me.columnSendErrorToEmailOnError = Me.Columns("SendErrorToEmailOnError")
            If (Not (Me.columnSendErrorToEmailOnError) Is Nothing) Then
                Me.columnSendErrorToEmailOnError.DataSourceColumnID = New System.Guid("eb70f455-d426-48ad-b2f5-659f413f9519")
                Me.columnSendErrorToEmailOnError.ColumnType = CType(1, System.Nullable(Of ColumnType))
                Me.columnSendErrorToEmailOnError.DBIsRequired = CType(0, System.Nullable(Of Boolean))
            End If
            Me.columnSentDate = Me.Columns("SentDate")
            If (Not (Me.columnSentDate) Is Nothing) Then
                Me.columnSentDate.DataSourceColumnID = New System.Guid("2ef1c79f-5038-458a-9690-fba635c6b34c")
                Me.columnSentDate.ColumnType = CType(1, System.Nullable(Of ColumnType))
                Me.columnSentDate.DBIsRequired = CType(0, System.Nullable(Of Boolean))
            End If
            Me.columnTableName = Me.Columns("TableName")
            If (Not (Me.columnTableName) Is Nothing) Then
                Me.columnTableName.DataSourceColumnID = New System.Guid("521dfee0-1d86-4f3e-bf94-b90b3389db46")
                Me.columnTableName.ColumnType = CType(1, System.Nullable(Of ColumnType))
                Me.columnTableName.DBIsRequired = CType(0, System.Nullable(Of Boolean))
            End If
            ' The primary-key column is rebound by name, like every other column. The constraint
            ' built on it in InitClass is not re-created here.
            Me.columnTeamsMessageID = Me.Columns("TeamsMessageID")
            If (Not (Me.columnTeamsMessageID) Is Nothing) Then
                Me.columnTeamsMessageID.DataSourceColumnID = New System.Guid("e5cbdadc-8413-4ce4-a27f-ea383c49cfab")
                Me.columnTeamsMessageID.ColumnType = CType(1, System.Nullable(Of ColumnType))
                Me.columnTeamsMessageID.DBIsRequired = CType(1, System.Nullable(Of Boolean))
            End If
            Me.columnTeamsMessageStatus = Me.Columns("TeamsMessageStatus")
            If (Not (Me.columnTeamsMessageStatus) Is Nothing) Then
                Me.columnTeamsMessageStatus.DataSourceColumnID = New System.Guid("c18b490c-7dd7-4070-a0e2-f3d527c1359d")
                ' Every other column gets ColumnType 1. This value matches the one InitClass gives
                ' TeamsMessageStatus.
                Me.columnTeamsMessageStatus.ColumnType = CType(5, System.Nullable(Of ColumnType))
                Me.columnTeamsMessageStatus.DBIsRequired = CType(0, System.Nullable(Of Boolean))
            End If
            Me.columnTeamsMessageStatusID = Me.Columns("TeamsMessageStatusID")
            If (Not (Me.columnTeamsMessageStatusID) Is Nothing) Then
                ' Last rebind. After this, every field found by name points at a column whose
                ' Table is this table.
                Me.columnTeamsMessageStatusID.DataSourceColumnID = New System.Guid("e1b58227-fc74-40b8-af23-64b4e0a03f1f")
                Me.columnTeamsMessageStatusID.ColumnType = CType(1, System.Nullable(Of ColumnType))
                Me.columnTeamsMessageStatusID.DBIsRequired = CType(0, System.Nullable(Of Boolean))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the schema once, from the constructor. For each column it first asks for an existing
    ''' column by name and creates and adds a new one only when none is found. Extra settings such
    ''' as MaxLength and AllowDBNull are applied only to columns created here. A column that already
    ''' existed keeps its own settings, while its field still points at it.
    ''' </summary>
    Private Sub InitClass()
        ' Set before any column is looked up or added. Its effect lies in the base class.
        Me.CanRemoveColumnsNotNeeded = True
        ' Passing False to FindColumn lets a missing column come back as Nothing, which the
        ' following If uses to decide whether to create it.
        Me.columnBody = Me.FindColumn("Body", False)
        If Me.columnBody Is Nothing Then
            ' Arguments are the column name, its data type, Nothing, MappingType.Element and the
            ' column's id. MappingType.Element writes the column as a child element in DataSet
            ' XML.
            Me.columnBody = New FENSALIXDataColumn("Body", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("90eba1c9-a93c-4913-a69a-dfbc9176e94f"))
            ' The column is added to this table before its properties are set, so it already
            ' belongs here when ColumnType and DBIsRequired are assigned.
            Me.Columns.Add(Me.columnBody)
            Me.columnBody.ColumnType = CType(1, System.Nullable(Of ColumnType))
            Me.columnBody.DBIsRequired = CType(0, System.Nullable(Of Boolean))
        End If
        Me.columnCreatedBy = Me.FindColumn("CreatedBy", False)
        If Me.columnCreatedBy Is Nothing Then
            Me.columnCreatedBy = New FENSALIXDataColumn("CreatedBy", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("2a46a85c-2af6-43f6-91f4-9e8f89cbbfbd"))
            Me.Columns.Add(Me.columnCreatedBy)
            Me.columnCreatedBy.ColumnType = CType(1, System.Nullable(Of ColumnType))
            Me.columnCreatedBy.DBIsRequired = CType(0, System.Nullable(Of Boolean))
            ' Applies only to a new column. With MaxLength 50, assigning a 51-character string to
            ' CreatedBy raises an ArgumentException from the DataColumn, while an existing column
            ' found above keeps whatever length it had.
            Me.columnCreatedBy.MaxLength = 50
        End If
        Me.columnCreatedDate = Me.FindColumn("CreatedDate", False)
        If Me.columnCreatedDate Is Nothing Then
            ' DateTime column. CreatedDate, DueDate and SentDate are the three DateTime columns.
            Me.columnCreatedDate = New FENSALIXDataColumn("CreatedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("c8024a2a-1ee6-45ae-b309-7189dbcb4887"))
            Me.Columns.Add(Me.columnCreatedDate)
            Me.columnCreatedDate.ColumnType = CType(1, System.Nullable(Of ColumnType))
            Me.columnCreatedDate.DBIsRequired = CType(0, System.Nullable(Of Boolean))
        End If
        Me.columnDataSourceID = Me.FindColumn("DataSourceID", False)
        If Me.columnDataSourceID Is Nothing Then
            ' Guid column. DataSourceID, DataSourceLinkID, PendingID, ReportID and TeamsMessageID
            ' are all typed Guid.
            Me.columnDataSourceID = New FENSALIXDataColumn("DataSourceID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("cb6d9c5d-ad7c-4581-b75f-64d92e53f245"))
            Me.Columns.Add(Me.columnDataSourceID)
            Me.columnDataSourceID.ColumnType = CType(1, System.Nullable(Of ColumnType))
            Me.columnDataSourceID.DBIsRequired = CType(1, System.Nullable(Of Boolean))
        End If
        Me.columnDataSourceLinkID = Me.FindColumn("DataSourceLinkID", False)
        If Me.columnDataSourceLinkID Is Nothing Then
            Me.columnDataSourceLinkID = New FENSALIXDataColumn("DataSourceLinkID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("570bbef0-b9d7-4db6-8f65-c54748f332dc"))
            Me.Columns.Add(Me.columnDataSourceLinkID)
            Me.columnDataSourceLinkID.ColumnType = CType(1, System.Nullable(Of ColumnType))
            Me.columnDataSourceLinkID.DBIsRequired = CType(0, System.Nullable(Of Boolean))
        End If
        Me.columnDueDate = Me.FindColumn("DueDate", False)
        If Me.columnDueDate Is Nothing Then
            Me.columnDueDate = New FENSALIXDataColumn("DueDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("1c6638ab-c05e-4119-b4ab-0b95d9cd19b3"))
            Me.Columns.Add(Me.columnDueDate)
            Me.columnDueDate.ColumnType = CType(1, System.Nullable(Of ColumnType))
            Me.columnDueDate.DBIsRequired = CType(0, System.Nullable(Of Boolean))
        End If
        Me.columnErrorMessage = Me.FindColumn("ErrorMessage", False)
        If Me.columnErrorMessage Is Nothing Then
            Me.columnErrorMessage = New FENSALIXDataColumn("ErrorMessage", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("2514fb6f-f5c7-4cdf-bab8-0d2dbdd59934"))
            Me.Columns.Add(Me.columnErrorMessage)
            Me.columnErrorMessage.ColumnType = CType(1, System.Nullable(Of ColumnType))
            Me.columnErrorMessage.DBIsRequired = CType(0, System.Nullable(Of Boolean))
            ' ErrorMessage rejects strings longer than 1000 characters once created here. For
            ' example, 1000 characters are accepted and 1001 raise an exception.
            Me.columnErrorMessage.MaxLength = 1000
        End If
        Me.columnPendingID = Me.FindColumn("PendingID", False)
        If Me.columnPendingID Is Nothing Then
            Me.columnPendingID = New FENSALIXDataColumn("PendingID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("b9155698-9017-4eed-8949-1ab69aa1b616"))
            Me.Columns.Add(Me.columnPendingID)
            Me.columnPendingID.ColumnType = CType(1, System.Nullable(Of ColumnType))
            Me.columnPendingID.DBIsRequired = CType(0, System.Nullable(Of Boolean))
        End If
        Me.columnRecipientAddress = Me.FindColumn("RecipientAddress", False)
        If Me.columnRecipientAddress Is Nothing Then
            Me.columnRecipientAddress = New FENSALIXDataColumn("RecipientAddress", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("35b24d32-32d6-4862-a822-8b3b6a43cda2"))
            Me.Columns.Add(Me.columnRecipientAddress)
            Me.columnRecipientAddress.ColumnType = CType(1, System.Nullable(Of ColumnType))
            Me.columnRecipientAddress.DBIsRequired = CType(0, System.Nullable(Of Boolean))
        End If
        Me.columnReportID = Me.FindColumn("ReportID", False)
        If Me.columnReportID Is Nothing Then
            Me.columnReportID = New FENSALIXDataColumn("ReportID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("31fd6c63-82fb-4cfb-87bd-4583ca9efdec"))
            Me.Columns.Add(Me.columnReportID)
            Me.columnReportID.ColumnType = CType(1, System.Nullable(Of ColumnType))
            Me.columnReportID.DBIsRequired = CType(1, System.Nullable(Of Boolean))
        End If
        Me.columnReportName = Me.FindColumn("ReportName", False)
        If Me.columnReportName Is Nothing Then
            Me.columnReportName = New FENSALIXDataColumn("ReportName", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("fd11b91b-12de-4b93-bfff-d60565401eac"))
            Me.Columns.Add(Me.columnReportName)
            Me.columnReportName.ColumnType = CType(1, System.Nullable(Of ColumnType))
            Me.columnReportName.DBIsRequired = CType(1, System.Nullable(Of Boolean))
            ' ReportName is required and capped at 100 characters when created here.
            Me.columnReportName.MaxLength = 100
        End If
        Me.columnRowDescription = Me.FindColumn("RowDescription", False)
        If Me.columnRowDescription Is Nothing Then
            Me.columnRowDescription = New FENSALIXDataColumn("RowDescription", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("f46d61d7-693d-47ad-ab6a-34fe0248a0ec"))
            Me.Columns.Add(Me.columnRowDescription)
            Me.columnRowDescription.ColumnType = CType(1, System.Nullable(Of ColumnType))
            Me.columnRowDescription.DBIsRequired = CType(0, System.Nullable(Of Boolean))
            ' Cap of 255 characters for RowDescription on a new column.
            Me.columnRowDescription.MaxLength = 255
        End If
        Me.columnRowPrimaryKeyValue = Me.FindColumn("RowPrimaryKeyValue", False)
        If Me.columnRowPrimaryKeyValue Is Nothing Then
            Me.columnRowPrimaryKeyValue = New FENSALIXDataColumn("RowPrimaryKeyValue", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("d467fa81-f3a5-4de9-8ac3-e6d197cc3c52"))
            Me.Columns.Add(Me.columnRowPrimaryKeyValue)
            Me.columnRowPrimaryKeyValue.ColumnType = CType(1, System.Nullable(Of ColumnType))
            Me.columnRowPrimaryKeyValue.DBIsRequired = CType(1, System.Nullable(Of Boolean))
            ' RowPrimaryKeyValue is stored as a String up to 100 characters and is marked
            ' required.
            Me.columnRowPrimaryKeyValue.MaxLength = 100
        End If
        Me.columnSendErrorToEmailOnError = Me.FindColumn("SendErrorToEmailOnError", False)
        If Me.columnSendErrorToEmailOnError Is Nothing Then
            ' Declared as String, not Boolean, with the 100-character cap applied below.
            Me.columnSendErrorToEmailOnError = New FENSALIXDataColumn("SendErrorToEmailOnError", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("eb70f455-d426-48ad-b2f5-659f413f9519"))
            Me.Columns.Add(Me.columnSendErrorToEmailOnError)
            Me.columnSendErrorToEmailOnError.ColumnType = CType(1, System.Nullable(Of ColumnType))
            Me.columnSendErrorToEmailOnError.DBIsRequired = CType(0, System.Nullable(Of Boolean))
            Me.columnSendErrorToEmailOnError.MaxLength = 100
        End If
        Me.columnSentDate = Me.FindColumn("SentDate", False)
        If Me.columnSentDate Is Nothing Then
            Me.columnSentDate = New FENSALIXDataColumn("SentDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("2ef1c79f-5038-458a-9690-fba635c6b34c"))
            Me.Columns.Add(Me.columnSentDate)
            Me.columnSentDate.ColumnType = CType(1, System.Nullable(Of ColumnType))
            Me.columnSentDate.DBIsRequired = CType(0, System.Nullable(Of Boolean))
        End If
        Me.columnTableName = Me.FindColumn("TableName", False)
        If Me.columnTableName Is Nothing Then
            Me.columnTableName = New FENSALIXDataColumn("TableName", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("521dfee0-1d86-4f3e-bf94-b90b3389db46"))
            Me.Columns.Add(Me.columnTableName)
            Me.columnTableName.ColumnType = CType(1, System.Nullable(Of ColumnType))
            Me.columnTableName.DBIsRequired = CType(0, System.Nullable(Of Boolean))
            ' TableName allows up to 128 characters on a new column.
            Me.columnTableName.MaxLength = 128
        End If
        Me.columnTeamsMessageID = Me.FindColumn("TeamsMessageID", False)
        If Me.columnTeamsMessageID Is Nothing Then
            Me.columnTeamsMessageID = New FENSALIXDataColumn("TeamsMessageID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("e5cbdadc-8413-4ce4-a27f-ea383c49cfab"))
            Me.Columns.Add(Me.columnTeamsMessageID)
            Me.columnTeamsMessageID.ColumnType = CType(1, System.Nullable(Of ColumnType))
            Me.columnTeamsMessageID.DBIsRequired = CType(1, System.Nullable(Of Boolean))
            ' The only column with AllowDBNull set to False. DBIsRequired True on the other four
            ' required columns does not by itself block DBNull in the table.
            Me.columnTeamsMessageID.AllowDBNull = False
        End If
        Me.columnTeamsMessageStatus = Me.FindColumn("TeamsMessageStatus", False)
        If Me.columnTeamsMessageStatus Is Nothing Then
            Me.columnTeamsMessageStatus = New FENSALIXDataColumn("TeamsMessageStatus", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("c18b490c-7dd7-4070-a0e2-f3d527c1359d"))
            Me.Columns.Add(Me.columnTeamsMessageStatus)
            Me.columnTeamsMessageStatus.ColumnType = CType(5, System.Nullable(Of ColumnType))
            Me.columnTeamsMessageStatus.DBIsRequired = CType(0, System.Nullable(Of Boolean))
            ' The largest cap in the table: TeamsMessageStatus accepts up to 4000 characters.
            Me.columnTeamsMessageStatus.MaxLength = 4000
        End If
        Me.columnTeamsMessageStatusID = Me.FindColumn("TeamsMessageStatusID", False)
        If Me.columnTeamsMessageStatusID Is Nothing Then
            ' Int32 column, with no MaxLength, since MaxLength applies to string columns.
            Me.columnTeamsMessageStatusID = New FENSALIXDataColumn("TeamsMessageStatusID", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New System.Guid("e1b58227-fc74-40b8-af23-64b4e0a03f1f"))
            Me.Columns.Add(Me.columnTeamsMessageStatusID)
            Me.columnTeamsMessageStatusID.ColumnType = CType(1, System.Nullable(Of ColumnType))
            Me.columnTeamsMessageStatusID.DBIsRequired = CType(0, System.Nullable(Of Boolean))
        End If
        ' The True argument makes this the table's primary key. Rows.Find in FindByTeamsMessageID
        ' needs that key to exist. The constraint is added every time this runs, whether
        ' TeamsMessageID was found or created above, and it makes each TeamsMessageID value unique
        ' among the rows.
        Me.Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_TeamsMessage", New System.Data.DataColumn() {Me.columnTeamsMessageID}, True))
        ' Runs after every field is set. When Body was created above, Columns.Add has made its
        ' Table this table, so the InitVars guard is false and the call changes nothing. The
        ' fields stay as InitClass left them.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' Every row the table creates goes through here, so every row is a
    ''' FENSALIX_TeamsMessageRow. The typed cast in FindByTeamsMessageID relies on this.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New FENSALIX_TeamsMessageRow(builder)
    End Function

    Public Function FindByTeamsMessageID(ByVal TeamsMessageID As Guid) As FENSALIX_TeamsMessageRow
        ' Rows.Find returns Nothing when no row has this TeamsMessageID, so callers must check
        ' for Nothing. The cast holds because NewRowFromBuilder makes every row of this table
        ' a FENSALIX_TeamsMessageRow.
        Return CType(Me.Rows.Find(New Object() {TeamsMessageID}), FENSALIX_TeamsMessageRow)
    End Function


End Class
