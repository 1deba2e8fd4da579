''' <summary>
''' Defines the typed data table for envelope recipient rows. The constructor names the table and
''' calls InitClass. For each column name, InitClass reuses an existing column or creates one with
''' its data type, length limit, required flag and fixed data-source Guid, then makes
''' EnvelopeRecipientID the primary key and calls InitVars. InitVars rebinds the cached column
''' fields and reapplies each Guid, column type and required flag, but only when the first cached
''' column no longer belongs to this table. Most column accessors look a column up again by name
''' when the cache is empty or points elsewhere. FindByEnvelopeRecipientID finds rows through the
''' primary key.
''' </summary>
<DebuggerStepThrough()>
Public Class baseFENSALIX_EnvelopeRecipientDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_EnvelopeRecipientRow, FENSALIX_EnvelopeRecipientDataTableAdapter)

    ''' <summary>
    ''' Each of these fields caches one column object of this table. InitClass fills them, InitVars
    ''' may rebind them, and most accessors below refresh them on demand. Every column-level rule in
    ''' this file (type, length, required flag, Guid) is reached through these fields, so a new
    ''' column needs a field here, an accessor, a block in InitClass and a matching block in
    ''' InitVars.
    ''' </summary>
    Private columnBooleanDataSourceColumnName As FENSALIXDataColumn
    Private columnDateDataSourceColumnName As FENSALIXDataColumn
    Private columnEmailAddress As FENSALIXDataColumn
    Private columnEnvelopeID As FENSALIXDataColumn
    Private columnEnvelopeRecipientID As FENSALIXDataColumn
    Private columnEnvelopeRecipientSigningStatusID As FENSALIXDataColumn
    Private columnEnvelopeRecipientStatus As FENSALIXDataColumn
    Private columnEnvelopeReportName As FENSALIXDataColumn
    Private columnEnvelopeRowDescription As FENSALIXDataColumn
    Private columnExternalEnvelopeRecipientID As FENSALIXDataColumn
    Private columnMappedColumnsCompleted As FENSALIXDataColumn
    Private columnMessage As FENSALIXDataColumn
    Private columnName As FENSALIXDataColumn
    Private columnRecipientSignedDate As FENSALIXDataColumn
    Private columnRole As FENSALIXDataColumn
    Private columnRoleDescription As FENSALIXDataColumn
    Private columnSequenceNum As FENSALIXDataColumn
    Private columnSubject As FENSALIXDataColumn

    ''' <summary>
    ''' Forwards the event straight to the base class with nothing added, so any reaction to a
    ''' column change comes from the base class or from handlers attached to this table.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)

        MyBase.OnColumnChanged(e)

    End Sub

    ''' <summary>
    ''' Friend, so only code in this assembly can create the table. Base construction comes first so
    ''' the table has its name before InitClass adds columns and the key constraint to it.
    ''' </summary>
    Friend Sub New()

        MyBase.New("FENSALIX_EnvelopeRecipient")
        Call Me.InitClass()

    End Sub

    ''' <summary>
    ''' This returns the Data Source ID of this data table.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID() As Guid
        Get
            ' A new Guid is parsed from the same literal on every read, so callers get equal
            ' values each time and should compare them by value.
            Return New Guid("9f6d2b0e-ad0e-4b74-9437-f723534161ab")
        End Get
    End Property

    Public ReadOnly Property BooleanDataSourceColumnNameColumn() As FENSALIXDataColumn
        Get
            ' The lookup runs again when nothing is cached yet or when the cached column's Table
            ' is not this table. A DataColumn removed from its collection has Table = Nothing,
            ' which also differs from Me, so a dropped column is looked up again rather than
            ' handed out.
            If (columnBooleanDataSourceColumnName Is Nothing OrElse columnBooleanDataSourceColumnName.Table IsNot Me) Then
                columnBooleanDataSourceColumnName = Me.FindColumn("BooleanDataSourceColumnName", True)
            End If
            Return Me.columnBooleanDataSourceColumnName
        End Get
    End Property

    Public ReadOnly Property DateDataSourceColumnNameColumn() As FENSALIXDataColumn
        Get
            If (columnDateDataSourceColumnName Is Nothing OrElse columnDateDataSourceColumnName.Table IsNot Me) Then
                columnDateDataSourceColumnName = Me.FindColumn("DateDataSourceColumnName", True)
            End If
            Return Me.columnDateDataSourceColumnName
        End Get
    End Property

    Public ReadOnly Property EmailAddressColumn() As FENSALIXDataColumn
        Get
            If (columnEmailAddress Is Nothing OrElse columnEmailAddress.Table IsNot Me) Then
                columnEmailAddress = Me.FindColumn("EmailAddress", True)
            End If
            Return Me.columnEmailAddress
        End Get
    End Property

    Public ReadOnly Property EnvelopeIDColumn() As FENSALIXDataColumn
        Get
            If (columnEnvelopeID Is Nothing OrElse columnEnvelopeID.Table IsNot Me) Then
                columnEnvelopeID = Me.FindColumn("EnvelopeID", True)
            End If
            Return Me.columnEnvelopeID
        End Get
    End Property

    Public ReadOnly Property EnvelopeRecipientIDColumn() As FENSALIXDataColumn
        Get
            ' Unlike most accessors here, this one returns the cached field with no lookup. It
            ' reflects whatever InitClass or InitVars last assigned, even if that column has since
            ' left the table.
            Return Me.columnEnvelopeRecipientID
        End Get
    End Property

    Public ReadOnly Property EnvelopeRecipientSigningStatusIDColumn() As FENSALIXDataColumn
        Get
            If (columnEnvelopeRecipientSigningStatusID Is Nothing OrElse columnEnvelopeRecipientSigningStatusID.Table IsNot Me) Then
                columnEnvelopeRecipientSigningStatusID = Me.FindColumn("EnvelopeRecipientSigningStatusID", True)
            End If
            Return Me.columnEnvelopeRecipientSigningStatusID
        End Get
    End Property

    Public ReadOnly Property EnvelopeRecipientStatusColumn() As FENSALIXDataColumn
        Get
            If (columnEnvelopeRecipientStatus Is Nothing OrElse columnEnvelopeRecipientStatus.Table IsNot Me) Then
                columnEnvelopeRecipientStatus = Me.FindColumn("EnvelopeRecipientStatus", True)
            End If
            Return Me.columnEnvelopeRecipientStatus
        End Get
    End Property

    Public ReadOnly Property EnvelopeReportNameColumn() As FENSALIXDataColumn
        Get
            If (columnEnvelopeReportName Is Nothing OrElse columnEnvelopeReportName.Table IsNot Me) Then
                columnEnvelopeReportName = Me.FindColumn("EnvelopeReportName", True)
            End If
            Return Me.columnEnvelopeReportName
        End Get
    End Property

    Public ReadOnly Property EnvelopeRowDescriptionColumn() As FENSALIXDataColumn
        Get
            If (columnEnvelopeRowDescription Is Nothing OrElse columnEnvelopeRowDescription.Table IsNot Me) Then
                columnEnvelopeRowDescription = Me.FindColumn("EnvelopeRowDescription", True)
            End If
            Return Me.columnEnvelopeRowDescription
        End Get
    End Property

    Public ReadOnly Property ExternalEnvelopeRecipientIDColumn() As FENSALIXDataColumn
        Get
            If (columnExternalEnvelopeRecipientID Is Nothing OrElse columnExternalEnvelopeRecipientID.Table IsNot Me) Then
                columnExternalEnvelopeRecipientID = Me.FindColumn("ExternalEnvelopeRecipientID", True)
            End If
            Return Me.columnExternalEnvelopeRecipientID
        End Get
    End Property

    Public ReadOnly Property MappedColumnsCompletedColumn() As FENSALIXDataColumn
        Get
            If (columnMappedColumnsCompleted Is Nothing OrElse columnMappedColumnsCompleted.Table IsNot Me) Then
                columnMappedColumnsCompleted = Me.FindColumn("MappedColumnsCompleted", True)
            End If
            Return Me.columnMappedColumnsCompleted
        End Get
    End Property

    ''' <summary>
    ''' Returns the cached field directly with no refresh, like EnvelopeRecipientIDColumn, so it
    ''' depends on InitClass or InitVars having bound it.
    ''' </summary>
    Public ReadOnly Property MessageColumn() As FENSALIXDataColumn
        Get
            Return Me.columnMessage
        End Get
    End Property

    ''' <summary>
    ''' Same direct return as MessageColumn: no check that the column still belongs to this table.
    ''' </summary>
    Public ReadOnly Property NameColumn() As FENSALIXDataColumn
        Get
            Return Me.columnName
        End Get
    End Property

    Public ReadOnly Property RecipientSignedDateColumn() As FENSALIXDataColumn
        Get
            ' Same null-or-foreign-table check as the other refreshing accessors. The name passed
            ' to FindColumn must match the one InitClass used to create the column.
            If (columnRecipientSignedDate Is Nothing OrElse columnRecipientSignedDate.Table IsNot Me) Then
                columnRecipientSignedDate = Me.FindColumn("RecipientSignedDate", True)
            End If
            Return Me.columnRecipientSignedDate
        End Get
    End Property

    ''' <summary>
    ''' Direct return of the cached Role column, with no lookup by name.
    ''' </summary>
    Public ReadOnly Property RoleColumn() As FENSALIXDataColumn
        Get
            Return Me.columnRole
        End Get
    End Property

    Public ReadOnly Property RoleDescriptionColumn() As FENSALIXDataColumn
        Get
            If (columnRoleDescription Is Nothing OrElse columnRoleDescription.Table IsNot Me) Then
                columnRoleDescription = Me.FindColumn("RoleDescription", True)
            End If
            Return Me.columnRoleDescription
        End Get
    End Property

    ''' <summary>
    ''' Direct return of the cached SequenceNum column, with no lookup by name.
    ''' </summary>
    Public ReadOnly Property SequenceNumColumn() As FENSALIXDataColumn
        Get
            Return Me.columnSequenceNum
        End Get
    End Property

    ''' <summary>
    ''' Direct return of the cached Subject column, with no lookup by name.
    ''' </summary>
    Public ReadOnly Property SubjectColumn() As FENSALIXDataColumn
        Get
            Return Me.columnSubject
        End Get
    End Property

    ''' <summary>
    ''' Public and overridable, so it can run apart from InitClass. It only touches fields, Guids,
    ''' column types and required flags. MaxLength and AllowDBNull are not reapplied here, so
    ''' columns rebound through this path keep whatever limits they already carry.
    ''' </summary>
    Public Overrides Sub InitVars()

        ' The whole rebind is gated on the first column alone. When InitClass created and added
        ' that column, its Table is Me, so on that path the block is skipped. It runs only when
        ' the cached BooleanDataSourceColumnName column sits in another table or in none.
        If (columnBooleanDataSourceColumnName.Table IsNot Me) Then
            ' Columns(name) returns Nothing when no column has that name, and CType of Nothing
            ' stays Nothing. The IsNot Nothing check then skips the settings, leaving the field
            ' empty rather than failing.
            columnBooleanDataSourceColumnName = CType(Me.Columns("BooleanDataSourceColumnName"), FENSALIXDataColumn)
            If (columnBooleanDataSourceColumnName IsNot Nothing) Then
                ' Each Guid reapplied in this method is the same literal used when InitClass
                ' creates the column, so the two lists must be kept in step when a column is added
                ' or its Guid changes.
                columnBooleanDataSourceColumnName.DataSourceColumnID = New Guid("ce0b1549-1b9c-478d-b738-11d2e092daf5")
                columnBooleanDataSourceColumnName.ColumnType = ColumnType.DBColumn
                columnBooleanDataSourceColumnName.DBIsRequired = False
            End If
            columnDateDataSourceColumnName = CType(Me.Columns("DateDataSourceColumnName"), FENSALIXDataColumn)
            If (columnDateDataSourceColumnName IsNot Nothing) Then
                columnDateDataSourceColumnName.DataSourceColumnID = New Guid("86e05ad8-cb9f-414e-a400-e997aac8c6b5")
                columnDateDataSourceColumnName.ColumnType = ColumnType.DBColumn
                columnDateDataSourceColumnName.DBIsRequired = False
            End If
            columnEmailAddress = CType(Me.Columns("EmailAddress"), FENSALIXDataColumn)
            If (columnEmailAddress IsNot Nothing) Then
                columnEmailAddress.DataSourceColumnID = New Guid("b8cb0119-ef2e-45b6-b111-203a4a77cd3f")
                columnEmailAddress.ColumnType = ColumnType.DBColumn
                columnEmailAddress.DBIsRequired = False
            End If
            columnEnvelopeID = CType(Me.Columns("EnvelopeID"), FENSALIXDataColumn)
            If (columnEnvelopeID IsNot Nothing) Then
                columnEnvelopeID.DataSourceColumnID = New Guid("bf69adc3-df62-495d-9fda-dedfeb8ae457")
                columnEnvelopeID.ColumnType = ColumnType.DBColumn
                columnEnvelopeID.DBIsRequired = False
            End If
            columnEnvelopeRecipientID = CType(Me.Columns("EnvelopeRecipientID"), FENSALIXDataColumn)
            If (columnEnvelopeRecipientID IsNot Nothing) Then
                columnEnvelopeRecipientID.DataSourceColumnID = New Guid("9a7600cc-1157-40f9-bdee-33232aa4fcaf")
                columnEnvelopeRecipientID.ColumnType = ColumnType.DBColumn
                ' One of five columns marked required in both methods, along with Message, Role,
                ' SequenceNum and Subject. All other columns are set to not required.
                columnEnvelopeRecipientID.DBIsRequired = True
            End If
            columnEnvelopeRecipientSigningStatusID = CType(Me.Columns("EnvelopeRecipientSigningStatusID"), FENSALIXDataColumn)
            If (columnEnvelopeRecipientSigningStatusID IsNot Nothing) Then
                columnEnvelopeRecipientSigningStatusID.DataSourceColumnID = New Guid("c8761a2f-92e8-4946-a004-96922a2100bd")
                columnEnvelopeRecipientSigningStatusID.ColumnType = ColumnType.DBColumn
                columnEnvelopeRecipientSigningStatusID.DBIsRequired = False
            End If
            columnEnvelopeRecipientStatus = CType(Me.Columns("EnvelopeRecipientStatus"), FENSALIXDataColumn)
            If (columnEnvelopeRecipientStatus IsNot Nothing) Then
                columnEnvelopeRecipientStatus.DataSourceColumnID = New Guid("d8389bfd-3875-40f1-b9a7-532c8eb2d812")
                columnEnvelopeRecipientStatus.ColumnType = ColumnType.DBColumn
                columnEnvelopeRecipientStatus.DBIsRequired = False
            End If
            columnEnvelopeReportName = CType(Me.Columns("EnvelopeReportName"), FENSALIXDataColumn)
            If (columnEnvelopeReportName IsNot Nothing) Then
                columnEnvelopeReportName.DataSourceColumnID = New Guid("2cc30607-4a42-49a4-9970-c1d4e3cfa1ab")
                columnEnvelopeReportName.ColumnType = ColumnType.DBColumn
                columnEnvelopeReportName.DBIsRequired = False
            End If
            columnEnvelopeRowDescription = CType(Me.Columns("EnvelopeRowDescription"), FENSALIXDataColumn)
            If (columnEnvelopeRowDescription IsNot Nothing) Then
                columnEnvelopeRowDescription.DataSourceColumnID = New Guid("40167eff-d645-4c50-abb8-080b0d0e11e8")
                columnEnvelopeRowDescription.ColumnType = ColumnType.DBColumn
                columnEnvelopeRowDescription.DBIsRequired = False
            End If
            columnExternalEnvelopeRecipientID = CType(Me.Columns("ExternalEnvelopeRecipientID"), FENSALIXDataColumn)
            If (columnExternalEnvelopeRecipientID IsNot Nothing) Then
                columnExternalEnvelopeRecipientID.DataSourceColumnID = New Guid("f7cb0e02-47ff-43da-88cf-259e52399969")
                columnExternalEnvelopeRecipientID.ColumnType = ColumnType.DBColumn
                columnExternalEnvelopeRecipientID.DBIsRequired = False
            End If
            columnMappedColumnsCompleted = CType(Me.Columns("MappedColumnsCompleted"), FENSALIXDataColumn)
            If (columnMappedColumnsCompleted IsNot Nothing) Then
                columnMappedColumnsCompleted.DataSourceColumnID = New Guid("01619e7d-f5ca-4aa1-8836-5e73b3fe83a0")
                columnMappedColumnsCompleted.ColumnType = ColumnType.DBColumn
                columnMappedColumnsCompleted.DBIsRequired = False
            End If
            columnMessage = CType(Me.Columns("Message"), FENSALIXDataColumn)
            If (columnMessage IsNot Nothing) Then
                columnMessage.DataSourceColumnID = New Guid("babad066-90c9-4f9c-b16e-c62e292c9d09")
                columnMessage.ColumnType = ColumnType.DBColumn
                ' Message is required here as in InitClass, although it is the only string column
                ' that InitClass gives no MaxLength.
                columnMessage.DBIsRequired = True
            End If
            columnName = CType(Me.Columns("Name"), FENSALIXDataColumn)
            If (columnName IsNot Nothing) Then
                columnName.DataSourceColumnID = New Guid("23511322-2404-41c2-b5c1-e03379b2bffb")
                columnName.ColumnType = ColumnType.DBColumn
                columnName.DBIsRequired = False
            End If
            columnRecipientSignedDate = CType(Me.Columns("RecipientSignedDate"), FENSALIXDataColumn)
            If (columnRecipientSignedDate IsNot Nothing) Then
                columnRecipientSignedDate.DataSourceColumnID = New Guid("0d651443-065e-4809-a31c-0d3feeb42fb4")
                columnRecipientSignedDate.ColumnType = ColumnType.DBColumn
                columnRecipientSignedDate.DBIsRequired = False
            End If
            columnRole = CType(Me.Columns("Role"), FENSALIXDataColumn)
            If (columnRole IsNot Nothing) Then
                columnRole.DataSourceColumnID = New Guid("d19ef844-9483-4a47-8916-81a4c62f927b")
                columnRole.ColumnType = ColumnType.DBColumn
                columnRole.DBIsRequired = True
            End If
            columnRoleDescription = CType(Me.Columns("RoleDescription"), FENSALIXDataColumn)
            If (columnRoleDescription IsNot Nothing) Then
                columnRoleDescription.DataSourceColumnID = New Guid("a0dbcf4b-f490-406d-87ab-a189619113df")
                columnRoleDescription.ColumnType = ColumnType.DBColumn
                columnRoleDescription.DBIsRequired = False
            End If
            columnSequenceNum = CType(Me.Columns("SequenceNum"), FENSALIXDataColumn)
            If (columnSequenceNum IsNot Nothing) Then
                columnSequenceNum.DataSourceColumnID = New Guid("e78ee4a9-d0f3-4864-adbb-385182323339")
                columnSequenceNum.ColumnType = ColumnType.DBColumn
                columnSequenceNum.DBIsRequired = True
            End If
            columnSubject = CType(Me.Columns("Subject"), FENSALIXDataColumn)
            If (columnSubject IsNot Nothing) Then
                columnSubject.DataSourceColumnID = New Guid("7faefc09-26db-4bbf-8a3e-f7cd7a1c8f31")
                columnSubject.ColumnType = ColumnType.DBColumn
                ' Last of the rebinds. Columns handled after Subject would be missed unless a
                ' block is added here as well as in InitClass.
                columnSubject.DBIsRequired = True
            End If
        End If

    End Sub

    Private Sub InitClass()

        ' Set before any column is looked up or created, so it is already in effect when the
        ' columns below are resolved.
        Me.CanRemoveColumnsNotNeeded = True

        ' The False argument differs from the True used in the accessors. A column already present
        ' under this name is kept exactly as found, and the creation branch, with its type, length
        ' and flags, is skipped for it.
        columnBooleanDataSourceColumnName = Me.FindColumn("BooleanDataSourceColumnName", False)
        If (columnBooleanDataSourceColumnName Is Nothing) Then
            ' Created only when no column of that name exists. The fixed Guid passed here is the
            ' same one InitVars reapplies later.
            columnBooleanDataSourceColumnName = New FENSALIXDataColumn("BooleanDataSourceColumnName", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("ce0b1549-1b9c-478d-b738-11d2e092daf5"))
            ' The column is added to Columns before its type, required flag and length are set, so
            ' those settings are made on a column already owned by this table.
            Me.Columns.Add(columnBooleanDataSourceColumnName)
            columnBooleanDataSourceColumnName.ColumnType = ColumnType.DBColumn
            columnBooleanDataSourceColumnName.DBIsRequired = False
            ' For string columns, DataTable rejects values longer than MaxLength: a 128-character
            ' name is accepted, but 129 characters throw an ArgumentException.
            columnBooleanDataSourceColumnName.MaxLength = 128
        End If
        columnDateDataSourceColumnName = Me.FindColumn("DateDataSourceColumnName", False)
        If (columnDateDataSourceColumnName Is Nothing) Then
            columnDateDataSourceColumnName = New FENSALIXDataColumn("DateDataSourceColumnName", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("86e05ad8-cb9f-414e-a400-e997aac8c6b5"))
            Me.Columns.Add(columnDateDataSourceColumnName)
            columnDateDataSourceColumnName.ColumnType = ColumnType.DBColumn
            columnDateDataSourceColumnName.DBIsRequired = False
            columnDateDataSourceColumnName.MaxLength = 128
        End If
        columnEmailAddress = Me.FindColumn("EmailAddress", False)
        If (columnEmailAddress Is Nothing) Then
            columnEmailAddress = New FENSALIXDataColumn("EmailAddress", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("b8cb0119-ef2e-45b6-b111-203a4a77cd3f"))
            Me.Columns.Add(columnEmailAddress)
            columnEmailAddress.ColumnType = ColumnType.DBColumn
            columnEmailAddress.DBIsRequired = False
            ' EmailAddress, EnvelopeReportName, ExternalEnvelopeRecipientID and Name each allow up
            ' to 150 characters. For example, a 151-character address assigned to a row is
            ' rejected.
            columnEmailAddress.MaxLength = 150
        End If
        columnEnvelopeID = Me.FindColumn("EnvelopeID", False)
        If (columnEnvelopeID Is Nothing) Then
            ' Guid columns get no MaxLength, since the length limit applies only to string
            ' columns.
            columnEnvelopeID = New FENSALIXDataColumn("EnvelopeID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("bf69adc3-df62-495d-9fda-dedfeb8ae457"))
            Me.Columns.Add(columnEnvelopeID)
            columnEnvelopeID.ColumnType = ColumnType.DBColumn
            columnEnvelopeID.DBIsRequired = False
        End If
        columnEnvelopeRecipientID = Me.FindColumn("EnvelopeRecipientID", False)
        If (columnEnvelopeRecipientID Is Nothing) Then
            columnEnvelopeRecipientID = New FENSALIXDataColumn("EnvelopeRecipientID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("9a7600cc-1157-40f9-bdee-33232aa4fcaf"))
            Me.Columns.Add(columnEnvelopeRecipientID)
            columnEnvelopeRecipientID.ColumnType = ColumnType.DBColumn
            columnEnvelopeRecipientID.DBIsRequired = True
            ' This is the only column given AllowDBNull = False explicitly. Other columns marked
            ' DBIsRequired still accept DBNull at the DataTable level unless some other code
            ' checks the flag.
            columnEnvelopeRecipientID.AllowDBNull = False
        End If
        columnEnvelopeRecipientSigningStatusID = Me.FindColumn("EnvelopeRecipientSigningStatusID", False)
        If (columnEnvelopeRecipientSigningStatusID Is Nothing) Then
            columnEnvelopeRecipientSigningStatusID = New FENSALIXDataColumn("EnvelopeRecipientSigningStatusID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("c8761a2f-92e8-4946-a004-96922a2100bd"))
            Me.Columns.Add(columnEnvelopeRecipientSigningStatusID)
            columnEnvelopeRecipientSigningStatusID.ColumnType = ColumnType.DBColumn
            columnEnvelopeRecipientSigningStatusID.DBIsRequired = False
        End If
        columnEnvelopeRecipientStatus = Me.FindColumn("EnvelopeRecipientStatus", False)
        If (columnEnvelopeRecipientStatus Is Nothing) Then
            columnEnvelopeRecipientStatus = New FENSALIXDataColumn("EnvelopeRecipientStatus", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("d8389bfd-3875-40f1-b9a7-532c8eb2d812"))
            Me.Columns.Add(columnEnvelopeRecipientStatus)
            columnEnvelopeRecipientStatus.ColumnType = ColumnType.DBColumn
            columnEnvelopeRecipientStatus.DBIsRequired = False
            ' The status text is held to 50 characters, the shortest limit in this table.
            columnEnvelopeRecipientStatus.MaxLength = 50
        End If
        columnEnvelopeReportName = Me.FindColumn("EnvelopeReportName", False)
        If (columnEnvelopeReportName Is Nothing) Then
            columnEnvelopeReportName = New FENSALIXDataColumn("EnvelopeReportName", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("2cc30607-4a42-49a4-9970-c1d4e3cfa1ab"))
            Me.Columns.Add(columnEnvelopeReportName)
            columnEnvelopeReportName.ColumnType = ColumnType.DBColumn
            columnEnvelopeReportName.DBIsRequired = False
            columnEnvelopeReportName.MaxLength = 150
        End If
        columnEnvelopeRowDescription = Me.FindColumn("EnvelopeRowDescription", False)
        If (columnEnvelopeRowDescription Is Nothing) Then
            columnEnvelopeRowDescription = New FENSALIXDataColumn("EnvelopeRowDescription", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("40167eff-d645-4c50-abb8-080b0d0e11e8"))
            Me.Columns.Add(columnEnvelopeRowDescription)
            columnEnvelopeRowDescription.ColumnType = ColumnType.DBColumn
            columnEnvelopeRowDescription.DBIsRequired = False
            ' The row description allows up to 255 characters.
            columnEnvelopeRowDescription.MaxLength = 255
        End If
        columnExternalEnvelopeRecipientID = Me.FindColumn("ExternalEnvelopeRecipientID", False)
        If (columnExternalEnvelopeRecipientID Is Nothing) Then
            columnExternalEnvelopeRecipientID = New FENSALIXDataColumn("ExternalEnvelopeRecipientID", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("f7cb0e02-47ff-43da-88cf-259e52399969"))
            Me.Columns.Add(columnExternalEnvelopeRecipientID)
            columnExternalEnvelopeRecipientID.ColumnType = ColumnType.DBColumn
            columnExternalEnvelopeRecipientID.DBIsRequired = False
            columnExternalEnvelopeRecipientID.MaxLength = 150
        End If
        columnMappedColumnsCompleted = Me.FindColumn("MappedColumnsCompleted", False)
        If (columnMappedColumnsCompleted Is Nothing) Then
            ' Boolean column with no default value, so a new row holds DBNull here until a value
            ' is set.
            columnMappedColumnsCompleted = New FENSALIXDataColumn("MappedColumnsCompleted", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New Guid("01619e7d-f5ca-4aa1-8836-5e73b3fe83a0"))
            Me.Columns.Add(columnMappedColumnsCompleted)
            columnMappedColumnsCompleted.ColumnType = ColumnType.DBColumn
            columnMappedColumnsCompleted.DBIsRequired = False
        End If
        columnMessage = Me.FindColumn("Message", False)
        If (columnMessage Is Nothing) Then
            ' No MaxLength is set, so the column keeps the DataColumn default of -1 and accepts
            ' text of any length.
            columnMessage = New FENSALIXDataColumn("Message", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("babad066-90c9-4f9c-b16e-c62e292c9d09"))
            Me.Columns.Add(columnMessage)
            columnMessage.ColumnType = ColumnType.DBColumn
            columnMessage.DBIsRequired = True
        End If
        columnName = Me.FindColumn("Name", False)
        If (columnName Is Nothing) Then
            columnName = New FENSALIXDataColumn("Name", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("23511322-2404-41c2-b5c1-e03379b2bffb"))
            Me.Columns.Add(columnName)
            columnName.ColumnType = ColumnType.DBColumn
            columnName.DBIsRequired = False
            columnName.MaxLength = 150
        End If
        columnRecipientSignedDate = Me.FindColumn("RecipientSignedDate", False)
        If (columnRecipientSignedDate Is Nothing) Then
            ' DateTime column that is not required, so a recipient row can exist with no signed
            ' date (DBNull).
            columnRecipientSignedDate = New FENSALIXDataColumn("RecipientSignedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New Guid("0d651443-065e-4809-a31c-0d3feeb42fb4"))
            Me.Columns.Add(columnRecipientSignedDate)
            columnRecipientSignedDate.ColumnType = ColumnType.DBColumn
            columnRecipientSignedDate.DBIsRequired = False
        End If
        columnRole = Me.FindColumn("Role", False)
        If (columnRole Is Nothing) Then
            ' Int32 column marked required. It is not created with AllowDBNull = False, so the
            ' table itself still accepts DBNull here.
            columnRole = New FENSALIXDataColumn("Role", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New Guid("d19ef844-9483-4a47-8916-81a4c62f927b"))
            Me.Columns.Add(columnRole)
            columnRole.ColumnType = ColumnType.DBColumn
            columnRole.DBIsRequired = True
        End If
        columnRoleDescription = Me.FindColumn("RoleDescription", False)
        If (columnRoleDescription Is Nothing) Then
            columnRoleDescription = New FENSALIXDataColumn("RoleDescription", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("a0dbcf4b-f490-406d-87ab-a189619113df"))
            Me.Columns.Add(columnRoleDescription)
            columnRoleDescription.ColumnType = ColumnType.DBColumn
            columnRoleDescription.DBIsRequired = False
            ' The role description allows up to 4000 characters, the largest limit set in this
            ' table.
            columnRoleDescription.MaxLength = 4000
        End If
        columnSequenceNum = Me.FindColumn("SequenceNum", False)
        If (columnSequenceNum Is Nothing) Then
            ' Int32 sequence number marked required, created the same way as Role.
            columnSequenceNum = New FENSALIXDataColumn("SequenceNum", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New Guid("e78ee4a9-d0f3-4864-adbb-385182323339"))
            Me.Columns.Add(columnSequenceNum)
            columnSequenceNum.ColumnType = ColumnType.DBColumn
            columnSequenceNum.DBIsRequired = True
        End If
        columnSubject = Me.FindColumn("Subject", False)
        If (columnSubject Is Nothing) Then
            columnSubject = New FENSALIXDataColumn("Subject", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("7faefc09-26db-4bbf-8a3e-f7cd7a1c8f31"))
            Me.Columns.Add(columnSubject)
            columnSubject.ColumnType = ColumnType.DBColumn
            columnSubject.DBIsRequired = True
            ' Subject allows up to 1000 characters and is required.
            columnSubject.MaxLength = 1000
        End If

        ' The True argument makes this constraint the table's primary key on EnvelopeRecipientID,
        ' which Rows.Find relies on. It runs after every column is resolved, so the key column
        ' exists by now. Adding a second row whose EnvelopeRecipientID equals an existing one
        ' throws a ConstraintException.
        Me.Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_EnvelopeRecipient", New System.Data.DataColumn() {Me.columnEnvelopeRecipientID}, True))

        ' Called last, once every field is bound and the key is in place. On the usual path its
        ' guard finds the first column already in this table and changes nothing.
        Call Me.InitVars()

    End Sub

    ''' <summary>
    ''' Every row this table builds, whether by NewRow or while loading, is a
    ''' FENSALIX_EnvelopeRecipientRow, so the cast in FindByEnvelopeRecipientID holds.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow

        Return New FENSALIX_EnvelopeRecipientRow(builder)

    End Function

    ''' <summary>
    ''' Looks a recipient up by the primary key set in InitClass. The key has one column, so the
    ''' search array holds just the Guid.
    ''' </summary>
    Public Function FindByEnvelopeRecipientID(ByVal EnvelopeRecipientID As Guid) As FENSALIX_EnvelopeRecipientRow

        ' Rows.Find returns Nothing when no row has this key, and CType passes Nothing through.
        ' For example, a Guid that no row carries yields Nothing rather than an exception.
        Return CType(Me.Rows.Find(New Object() {EnvelopeRecipientID}), FENSALIX_EnvelopeRecipientRow)

    End Function

    ''' <summary>
    ''' Shared and built from a fixed literal, so callers can read this link identifier without a
    ''' table instance and get an equal Guid on every read.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_EnvelopeRecipientToFENSALIX_EnvelopeRecipient_SigningStatus() As Guid
        Get
            Return New Guid("a1171e62-dabf-400a-9868-ce6e800a6080")
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as the signing-status link: a shared constant Guid identifying the link from
    ''' recipient rows to envelope rows.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_EnvelopeRecipientToFENSALIX_Envelope() As Guid
        Get
            Return New Guid("a7cda73b-d6aa-4310-980d-2bb1c9beb515")
        End Get
    End Property

End Class
