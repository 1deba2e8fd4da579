''' <summary>
''' Holds notification rows as a typed table. The constructor names the table and runs InitClass,
''' which reuses or creates each of the nineteen columns and gives each new column its .NET type,
''' column Guid, ColumnType code, required flag and length limit. InitClass then adds a primary-key
''' constraint on NotificationID and calls InitVars. InitVars rebinds every cached column field by
''' name and re-applies its metadata, but only when the cached CreatedBy column belongs to another
''' table. Most column properties look their column up again when the field is empty or points
''' elsewhere, and NewRowFromBuilder makes every row a CCC_NotificationRow, which
''' FindByNotificationID relies on when it casts its lookup result.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseCCC_NotificationDataTable
    Inherits FENSALIXTypedDataTableBase(Of CCC_NotificationRow, CCC_NotificationDataTableAdapter)

    ''' <summary>
    ''' Cached references to this table's columns, one field per column. InitClass fills them,
    ''' InitVars rebinds them by name, and most of the column properties refresh them on read when
    ''' they are empty or owned by another table.
    ''' </summary>
    Private columnCreatedBy As CCCDataColumn
    Private columnCreatedDate As CCCDataColumn
    Private columnDataSourceID As CCCDataColumn
    Private columnFirstNames As CCCDataColumn
    Private columnHasBeenRead As CCCDataColumn
    Private columnIsPrivate As CCCDataColumn
    Private columnLink As CCCDataColumn
    Private columnMessage As CCCDataColumn
    Private columnNotification As CCCDataColumn
    Private columnNotificationID As CCCDataColumn
    Private columnNotificationIsFor As CCCDataColumn
    Private columnReportID As CCCDataColumn
    Private columnRowDescription As CCCDataColumn
    Private columnRowPrimaryKeyValue As CCCDataColumn
    Private columnSurname As CCCDataColumn
    Private columnSystemUserID As CCCDataColumn
    Private columnTableName As CCCDataColumn
    Private columnTitle As CCCDataColumn
    Private columnUserName As CCCDataColumn


    ''' <summary>
    ''' Passes straight to the DataTable base, which raises ColumnChanged after a row value changes.
    ''' Any column-level handling added here must keep this call, or subscribers to the event stop
    ''' hearing about changes.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        Call MyBase.OnColumnChanged(e)
    End Sub

    ''' <summary>
    ''' Friend, so only code in this assembly can create the table. The base constructor receives
    ''' the table name first, and only then does InitClass build the columns and the key, so the
    ''' table is fully shaped before the caller gets it.
    ''' </summary>
    Friend Sub New()
        MyBase.New("CCC_Notification")
        Call Me.InitClass()
    End Sub

    ''' <summary>
    ''' Fixed identifier for this table's data source. Each read builds a new Guid from the same
    ''' text, so values from different calls and instances compare equal.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID() As System.Guid
        Get
            Return New System.Guid("30847bed-7546-4346-b52e-a77d18a83ccb")
        End Get
    End Property

    ''' <summary>
    ''' Returns the cached column, looking it up again by name when the field is empty or the column
    ''' now belongs to another table. OrElse keeps the Table check from running on Nothing. For
    ''' example, after CreatedBy is removed from Columns, its Table becomes Nothing, so the next
    ''' read fetches the column named CreatedBy afresh.
    ''' </summary>
    Public ReadOnly Property CreatedByColumn() As CCCDataColumn
        Get
            If Me.columnCreatedBy Is Nothing OrElse Me.columnCreatedBy.Table IsNot Me Then
                Me.columnCreatedBy = Me.FindColumn("CreatedBy", True)
            End If
            Return Me.columnCreatedBy
        End Get
    End Property

    ''' <summary>
    ''' Same refresh-on-read rule as CreatedByColumn. The lookup name must match the name InitClass
    ''' gives the column, or the refresh finds a different column or none.
    ''' </summary>
    Public ReadOnly Property CreatedDateColumn() As CCCDataColumn
        Get
            If Me.columnCreatedDate Is Nothing OrElse Me.columnCreatedDate.Table IsNot Me Then
                Me.columnCreatedDate = Me.FindColumn("CreatedDate", True)
            End If
            Return Me.columnCreatedDate
        End Get
    End Property

    Public ReadOnly Property DataSourceIDColumn() As CCCDataColumn
        Get
            If Me.columnDataSourceID Is Nothing OrElse Me.columnDataSourceID.Table IsNot Me Then
                Me.columnDataSourceID = Me.FindColumn("DataSourceID", True)
            End If
            Return Me.columnDataSourceID
        End Get
    End Property

    ''' <summary>
    ''' FirstNames is one of three columns given ColumnType code 2, together with Surname and
    ''' UserName, in both InitClass and InitVars.
    ''' </summary>
    Public ReadOnly Property FirstNamesColumn() As CCCDataColumn
        Get
            If Me.columnFirstNames Is Nothing OrElse Me.columnFirstNames.Table IsNot Me Then
                Me.columnFirstNames = Me.FindColumn("FirstNames", True)
            End If
            Return Me.columnFirstNames
        End Get
    End Property

    ''' <summary>
    ''' HasBeenRead is a Boolean column and carries ColumnType code 5, as do Notification and
    ''' NotificationIsFor.
    ''' </summary>
    Public ReadOnly Property HasBeenReadColumn() As CCCDataColumn
        Get
            If Me.columnHasBeenRead Is Nothing OrElse Me.columnHasBeenRead.Table IsNot Me Then
                Me.columnHasBeenRead = Me.FindColumn("HasBeenRead", True)
            End If
            Return Me.columnHasBeenRead
        End Get
    End Property

    ''' <summary>
    ''' Returns the field exactly as InitClass or InitVars last bound it, with no lookup by name.
    ''' IsPrivate is one of the three columns flagged DBIsRequired True.
    ''' </summary>
    Public ReadOnly Property IsPrivateColumn() As CCCDataColumn
        Get
            Return Me.columnIsPrivate
        End Get
    End Property

    Public ReadOnly Property LinkColumn() As CCCDataColumn
        Get
            If Me.columnLink Is Nothing OrElse Me.columnLink.Table IsNot Me Then
                Me.columnLink = Me.FindColumn("Link", True)
            End If
            Return Me.columnLink
        End Get
    End Property

    ''' <summary>
    ''' Returned as bound, with no refresh. Message is a required string column with no MaxLength
    ''' set.
    ''' </summary>
    Public ReadOnly Property MessageColumn() As CCCDataColumn
        Get
            Return Me.columnMessage
        End Get
    End Property

    ''' <summary>
    ''' Returned as bound, with no refresh. Notification is the widest string column, limited to
    ''' 4000 characters when InitClass creates it.
    ''' </summary>
    Public ReadOnly Property NotificationColumn() As CCCDataColumn
        Get
            Return Me.columnNotification
        End Get
    End Property

    ''' <summary>
    ''' The single key column of the PK_CCC_Notification constraint, returned as bound.
    ''' FindByNotificationID searches on this column.
    ''' </summary>
    Public ReadOnly Property NotificationIDColumn() As CCCDataColumn
        Get
            Return Me.columnNotificationID
        End Get
    End Property

    ''' <summary>
    ''' Returned as bound, with no refresh. NotificationIsFor is a string column capped at 110
    ''' characters and carries ColumnType code 5.
    ''' </summary>
    Public ReadOnly Property NotificationIsForColumn() As CCCDataColumn
        Get
            Return Me.columnNotificationIsFor
        End Get
    End Property

    ''' <summary>
    ''' ReportID holds a Guid, so it has no length limit. It refreshes on read like CreatedByColumn.
    ''' </summary>
    Public ReadOnly Property ReportIDColumn() As CCCDataColumn
        Get
            If Me.columnReportID Is Nothing OrElse Me.columnReportID.Table IsNot Me Then
                Me.columnReportID = Me.FindColumn("ReportID", True)
            End If
            Return Me.columnReportID
        End Get
    End Property

    Public ReadOnly Property RowDescriptionColumn() As CCCDataColumn
        Get
            If Me.columnRowDescription Is Nothing OrElse Me.columnRowDescription.Table IsNot Me Then
                Me.columnRowDescription = Me.FindColumn("RowDescription", True)
            End If
            Return Me.columnRowDescription
        End Get
    End Property

    ''' <summary>
    ''' RowPrimaryKeyValue stores its key as text, capped at 100 characters when created, rather
    ''' than as a Guid.
    ''' </summary>
    Public ReadOnly Property RowPrimaryKeyValueColumn() As CCCDataColumn
        Get
            If Me.columnRowPrimaryKeyValue Is Nothing OrElse Me.columnRowPrimaryKeyValue.Table IsNot Me Then
                Me.columnRowPrimaryKeyValue = Me.FindColumn("RowPrimaryKeyValue", True)
            End If
            Return Me.columnRowPrimaryKeyValue
        End Get
    End Property

    Public ReadOnly Property SurnameColumn() As CCCDataColumn
        Get
            If Me.columnSurname Is Nothing OrElse Me.columnSurname.Table IsNot Me Then
                Me.columnSurname = Me.FindColumn("Surname", True)
            End If
            Return Me.columnSurname
        End Get
    End Property

    ''' <summary>
    ''' SystemUserID is Guid-typed and refreshes on read by name like the other looked-up columns.
    ''' </summary>
    Public ReadOnly Property SystemUserIDColumn() As CCCDataColumn
        Get
            If Me.columnSystemUserID Is Nothing OrElse Me.columnSystemUserID.Table IsNot Me Then
                Me.columnSystemUserID = Me.FindColumn("SystemUserID", True)
            End If
            Return Me.columnSystemUserID
        End Get
    End Property

    Public ReadOnly Property TableNameColumn() As CCCDataColumn
        Get
            If Me.columnTableName Is Nothing OrElse Me.columnTableName.Table IsNot Me Then
                Me.columnTableName = Me.FindColumn("TableName", True)
            End If
            Return Me.columnTableName
        End Get
    End Property

    Public ReadOnly Property TitleColumn() As CCCDataColumn
        Get
            If Me.columnTitle Is Nothing OrElse Me.columnTitle.Table IsNot Me Then
                Me.columnTitle = Me.FindColumn("Title", True)
            End If
            Return Me.columnTitle
        End Get
    End Property

    ''' <summary>
    ''' Last of the looked-up columns. UserName shares ColumnType code 2 and the 50-character limit
    ''' with FirstNames and Surname.
    ''' </summary>
    Public ReadOnly Property UserNameColumn() As CCCDataColumn
        Get
            If Me.columnUserName Is Nothing OrElse Me.columnUserName.Table IsNot Me Then
                Me.columnUserName = Me.FindColumn("UserName", True)
            End If
            Return Me.columnUserName
        End Get
    End Property

    ''' <summary>
    ''' Rebinds every column field from this table's Columns collection and re-applies
    ''' DataSourceColumnID, ColumnType and DBIsRequired. MaxLength and AllowDBNull are not
    ''' re-applied here, so those stay as the column already has them.
    ''' </summary>
    Public Overrides Sub InitVars()
        ' CreatedBy alone is tested as the sign for all nineteen fields. When InitClass calls this
        ' right after creating CreatedBy, Columns.Add has already made this table its owner, so
        ' the whole block is skipped on that call.
        If Me.columnCreatedBy.Table IsNot Me Then
            ' The Columns name indexer yields Nothing for an absent name, so each column's
            ' settings are re-applied only if that column exists. Each Guid here must equal the
            ' one InitClass passes when creating the same column.
            Me.columnCreatedBy = CType(Me.Columns("CreatedBy"), CCCDataColumn)
            If Me.columnCreatedBy Is Nothing = False Then
                Me.columnCreatedBy.DataSourceColumnID = New System.Guid("39a51c1e-23e0-44f7-8c59-41786ff92286")
                ' The byte code is converted to the ColumnType enum and wrapped as a nullable. The
                ' codes mirror InitClass: 2 for FirstNames, Surname and UserName, 5 for
                ' HasBeenRead, Notification and NotificationIsFor, and 1 for every other column.
                Me.columnCreatedBy.ColumnType = New System.Nullable(Of TorbeRel.VallaDor.ColumnType)(CType(1, Byte))
                Me.columnCreatedBy.DBIsRequired = New System.Nullable(Of Boolean)(False)
            End If
            Me.columnCreatedDate = CType(Me.Columns("CreatedDate"), CCCDataColumn)
            If Me.columnCreatedDate Is Nothing = False Then
                Me.columnCreatedDate.DataSourceColumnID = New System.Guid("14201e54-eaff-4f27-a8a8-279a3a96917e")
                Me.columnCreatedDate.ColumnType = New System.Nullable(Of TorbeRel.VallaDor.ColumnType)(CType(1, Byte))
                Me.columnCreatedDate.DBIsRequired = New System.Nullable(Of Boolean)(False)
            End If
            Me.columnDataSourceID = CType(Me.Columns("DataSourceID"), CCCDataColumn)
            If Me.columnDataSourceID Is Nothing = False Then
                Me.columnDataSourceID.DataSourceColumnID = New System.Guid("a10822e8-9ed6-4b59-af1b-27ae9ca8f45d")
                Me.columnDataSourceID.ColumnType = New System.Nullable(Of TorbeRel.VallaDor.ColumnType)(CType(1, Byte))
                Me.columnDataSourceID.DBIsRequired = New System.Nullable(Of Boolean)(False)
            End If
            Me.columnFirstNames = CType(Me.Columns("FirstNames"), CCCDataColumn)
            If Me.columnFirstNames Is Nothing = False Then
                Me.columnFirstNames.DataSourceColumnID = New System.Guid("f6cecb50-687e-4d53-b100-85639dca859d")
                Me.columnFirstNames.ColumnType = New System.Nullable(Of TorbeRel.VallaDor.ColumnType)(CType(2, Byte))
                Me.columnFirstNames.DBIsRequired = New System.Nullable(Of Boolean)(False)
            End If
            Me.columnHasBeenRead = CType(Me.Columns("HasBeenRead"), CCCDataColumn)
            If Me.columnHasBeenRead Is Nothing = False Then
                Me.columnHasBeenRead.DataSourceColumnID = New System.Guid("80746b55-0b0d-42c8-b87d-84754c77ccad")
                Me.columnHasBeenRead.ColumnType = New System.Nullable(Of TorbeRel.VallaDor.ColumnType)(CType(5, Byte))
                Me.columnHasBeenRead.DBIsRequired = New System.Nullable(Of Boolean)(False)
            End If
            ' IsPrivate, Message and NotificationID are the only columns marked DBIsRequired True,
            ' both here and in InitClass.
            Me.columnIsPrivate = CType(Me.Columns("IsPrivate"), CCCDataColumn)
            If Me.columnIsPrivate Is Nothing = False Then
                Me.columnIsPrivate.DataSourceColumnID = New System.Guid("45eca7df-ba1c-49c8-a674-9b2f0bbd480d")
                Me.columnIsPrivate.ColumnType = New System.Nullable(Of TorbeRel.VallaDor.ColumnType)(CType(1, Byte))
                Me.columnIsPrivate.DBIsRequired = New System.Nullable(Of Boolean)(True)
            End If
            Me.columnLink = CType(Me.Columns("Link"), CCCDataColumn)
            If Me.columnLink Is Nothing = False Then
                Me.columnLink.DataSourceColumnID = New System.Guid("a7cd5dc4-2cf6-4815-a69d-e5cfd419895e")
                Me.columnLink.ColumnType = New System.Nullable(Of TorbeRel.VallaDor.ColumnType)(CType(1, Byte))
                Me.columnLink.DBIsRequired = New System.Nullable(Of Boolean)(False)
            End If
            Me.columnMessage = CType(Me.Columns("Message"), CCCDataColumn)
            If Me.columnMessage Is Nothing = False Then
                Me.columnMessage.DataSourceColumnID = New System.Guid("c9663bfd-c68e-4ba4-a6a8-eb24a3dfbcde")
                Me.columnMessage.ColumnType = New System.Nullable(Of TorbeRel.VallaDor.ColumnType)(CType(1, Byte))
                Me.columnMessage.DBIsRequired = New System.Nullable(Of Boolean)(True)
            End If
            Me.columnNotification = CType(Me.Columns("Notification"), CCCDataColumn)
            If Me.columnNotification Is Nothing = False Then
                Me.columnNotification.DataSourceColumnID = New System.Guid("5d806e10-66ee-4f6b-a148-0d7435c41e1d")
                Me.columnNotification.ColumnType = New System.Nullable(Of TorbeRel.VallaDor.ColumnType)(CType(5, Byte))
                Me.columnNotification.DBIsRequired = New System.Nullable(Of Boolean)(False)
            End If
            ' NotificationID keeps its AllowDBNull setting from InitClass, since this block does
            ' not touch it.
            Me.columnNotificationID = CType(Me.Columns("NotificationID"), CCCDataColumn)
            If Me.columnNotificationID Is Nothing = False Then
                Me.columnNotificationID.DataSourceColumnID = New System.Guid("f501ce7c-1973-42ed-becd-f70bd9053406")
                Me.columnNotificationID.ColumnType = New System.Nullable(Of TorbeRel.VallaDor.ColumnType)(CType(1, Byte))
                Me.columnNotificationID.DBIsRequired = New System.Nullable(Of Boolean)(True)
            End If
            Me.columnNotificationIsFor = CType(Me.Columns("NotificationIsFor"), CCCDataColumn)
            If Me.columnNotificationIsFor Is Nothing = False Then
                Me.columnNotificationIsFor.DataSourceColumnID = New System.Guid("079212ca-322b-4efd-af11-4105673d4b7b")
                Me.columnNotificationIsFor.ColumnType = New System.Nullable(Of TorbeRel.VallaDor.ColumnType)(CType(5, Byte))
                Me.columnNotificationIsFor.DBIsRequired = New System.Nullable(Of Boolean)(False)
            End If
            Me.columnReportID = CType(Me.Columns("ReportID"), CCCDataColumn)
            If Me.columnReportID Is Nothing = False Then
                Me.columnReportID.DataSourceColumnID = New System.Guid("12bff4d3-959b-447e-b0ab-a1053015b852")
                Me.columnReportID.ColumnType = New System.Nullable(Of TorbeRel.VallaDor.ColumnType)(CType(1, Byte))
                Me.columnReportID.DBIsRequired = New System.Nullable(Of Boolean)(False)
            End If
            Me.columnRowDescription = CType(Me.Columns("RowDescription"), CCCDataColumn)
            If Me.columnRowDescription Is Nothing = False Then
                Me.columnRowDescription.DataSourceColumnID = New System.Guid("64c054a6-ea3c-4cfd-8042-bee390082d5a")
                Me.columnRowDescription.ColumnType = New System.Nullable(Of TorbeRel.VallaDor.ColumnType)(CType(1, Byte))
                Me.columnRowDescription.DBIsRequired = New System.Nullable(Of Boolean)(False)
            End If
            Me.columnRowPrimaryKeyValue = CType(Me.Columns("RowPrimaryKeyValue"), CCCDataColumn)
            If Me.columnRowPrimaryKeyValue Is Nothing = False Then
                Me.columnRowPrimaryKeyValue.DataSourceColumnID = New System.Guid("70579f3a-3780-4aa1-8748-fa29875c33b2")
                Me.columnRowPrimaryKeyValue.ColumnType = New System.Nullable(Of TorbeRel.VallaDor.ColumnType)(CType(1, Byte))
                Me.columnRowPrimaryKeyValue.DBIsRequired = New System.Nullable(Of Boolean)(False)
            End If
            Me.columnSurname = CType(Me.Columns("Surname"), CCCDataColumn)
            If Me.columnSurname Is Nothing = False Then
                Me.columnSurname.DataSourceColumnID = New System.Guid("18277dec-4749-48d7-8cab-fcfa0e7dfa53")
                Me.columnSurname.ColumnType = New System.Nullable(Of TorbeRel.VallaDor.ColumnType)(CType(2, Byte))
                Me.columnSurname.DBIsRequired = New System.Nullable(Of Boolean)(False)
            End If
            Me.columnSystemUserID = CType(Me.Columns("SystemUserID"), CCCDataColumn)
            If Me.columnSystemUserID Is Nothing = False Then
                Me.columnSystemUserID.DataSourceColumnID = New System.Guid("fa9cdbd3-7ef6-4ab6-8de6-834f85c170cc")
                Me.columnSystemUserID.ColumnType = New System.Nullable(Of TorbeRel.VallaDor.ColumnType)(CType(1, Byte))
                Me.columnSystemUserID.DBIsRequired = New System.Nullable(Of Boolean)(False)
            End If
            Me.columnTableName = CType(Me.Columns("TableName"), CCCDataColumn)
            If Me.columnTableName Is Nothing = False Then
                Me.columnTableName.DataSourceColumnID = New System.Guid("8a31c697-31b8-455b-a1a8-f663d5a2939e")
                Me.columnTableName.ColumnType = New System.Nullable(Of TorbeRel.VallaDor.ColumnType)(CType(1, Byte))
                Me.columnTableName.DBIsRequired = New System.Nullable(Of Boolean)(False)
            End If
            Me.columnTitle = CType(Me.Columns("Title"), CCCDataColumn)
            If Me.columnTitle Is Nothing = False Then
                Me.columnTitle.DataSourceColumnID = New System.Guid("8229fa09-3972-470e-b0a7-ca58a8313022")
                Me.columnTitle.ColumnType = New System.Nullable(Of TorbeRel.VallaDor.ColumnType)(CType(1, Byte))
                Me.columnTitle.DBIsRequired = New System.Nullable(Of Boolean)(False)
            End If
            ' Last rebind. After this block every field points into this table's Columns, or is
            ' Nothing where no column of that name exists.
            Me.columnUserName = CType(Me.Columns("UserName"), CCCDataColumn)
            If Me.columnUserName Is Nothing = False Then
                Me.columnUserName.DataSourceColumnID = New System.Guid("99641ea6-b3d9-4314-91b9-0b6df343b780")
                Me.columnUserName.ColumnType = New System.Nullable(Of TorbeRel.VallaDor.ColumnType)(CType(2, Byte))
                Me.columnUserName.DBIsRequired = New System.Nullable(Of Boolean)(False)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds the column set in a fixed order. For each name it first reuses a column the table
    ''' already has. Only when FindColumn returns Nothing does it create one with its .NET type, no
    ''' expression, element mapping and column Guid, add it to Columns, and then set ColumnType,
    ''' DBIsRequired and, for bounded strings, MaxLength. A reused column keeps its existing
    ''' settings at this point. After all columns exist, the key constraint is added and InitVars
    ''' runs.
    ''' </summary>
    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = True
        Me.columnCreatedBy = Me.FindColumn("CreatedBy", False)
        If Me.columnCreatedBy Is Nothing Then
            ' Strings longer than a column's MaxLength are rejected by DataTable with an
            ' ArgumentException when assigned, so 50 here caps CreatedBy values at 50 characters.
            Me.columnCreatedBy = New TorbeRel.VallaDor.CCCDataColumn("CreatedBy", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("39a51c1e-23e0-44f7-8c59-41786ff92286"))
            Me.Columns.Add(Me.columnCreatedBy)
            Me.columnCreatedBy.ColumnType = New System.Nullable(Of TorbeRel.VallaDor.ColumnType)(CType(1, Byte))
            Me.columnCreatedBy.DBIsRequired = New System.Nullable(Of Boolean)(False)
            Me.columnCreatedBy.MaxLength = 50
        End If
        Me.columnCreatedDate = Me.FindColumn("CreatedDate", False)
        If Me.columnCreatedDate Is Nothing Then
            ' DateTime column, so no MaxLength applies. MaxLength only limits string columns.
            Me.columnCreatedDate = New TorbeRel.VallaDor.CCCDataColumn("CreatedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("14201e54-eaff-4f27-a8a8-279a3a96917e"))
            Me.Columns.Add(Me.columnCreatedDate)
            Me.columnCreatedDate.ColumnType = New System.Nullable(Of TorbeRel.VallaDor.ColumnType)(CType(1, Byte))
            Me.columnCreatedDate.DBIsRequired = New System.Nullable(Of Boolean)(False)
        End If
        Me.columnDataSourceID = Me.FindColumn("DataSourceID", False)
        If Me.columnDataSourceID Is Nothing Then
            ' Guid-typed column holding a data source identifier per row, separate from the
            ' table-level DataSourceID property.
            Me.columnDataSourceID = New TorbeRel.VallaDor.CCCDataColumn("DataSourceID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("a10822e8-9ed6-4b59-af1b-27ae9ca8f45d"))
            Me.Columns.Add(Me.columnDataSourceID)
            Me.columnDataSourceID.ColumnType = New System.Nullable(Of TorbeRel.VallaDor.ColumnType)(CType(1, Byte))
            Me.columnDataSourceID.DBIsRequired = New System.Nullable(Of Boolean)(False)
        End If
        Me.columnFirstNames = Me.FindColumn("FirstNames", False)
        If Me.columnFirstNames Is Nothing Then
            Me.columnFirstNames = New TorbeRel.VallaDor.CCCDataColumn("FirstNames", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("f6cecb50-687e-4d53-b100-85639dca859d"))
            Me.Columns.Add(Me.columnFirstNames)
            Me.columnFirstNames.ColumnType = New System.Nullable(Of TorbeRel.VallaDor.ColumnType)(CType(2, Byte))
            Me.columnFirstNames.DBIsRequired = New System.Nullable(Of Boolean)(False)
            Me.columnFirstNames.MaxLength = 50
        End If
        Me.columnHasBeenRead = Me.FindColumn("HasBeenRead", False)
        If Me.columnHasBeenRead Is Nothing Then
            ' Boolean column. Rows that never set it hold DBNull, because DBIsRequired is False
            ' and no default value is given.
            Me.columnHasBeenRead = New TorbeRel.VallaDor.CCCDataColumn("HasBeenRead", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("80746b55-0b0d-42c8-b87d-84754c77ccad"))
            Me.Columns.Add(Me.columnHasBeenRead)
            Me.columnHasBeenRead.ColumnType = New System.Nullable(Of TorbeRel.VallaDor.ColumnType)(CType(5, Byte))
            Me.columnHasBeenRead.DBIsRequired = New System.Nullable(Of Boolean)(False)
        End If
        Me.columnIsPrivate = Me.FindColumn("IsPrivate", False)
        If Me.columnIsPrivate Is Nothing Then
            ' Required Boolean flag. DBIsRequired is True, but AllowDBNull is left at its default,
            ' so the DataTable itself still accepts DBNull here.
            Me.columnIsPrivate = New TorbeRel.VallaDor.CCCDataColumn("IsPrivate", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("45eca7df-ba1c-49c8-a674-9b2f0bbd480d"))
            Me.Columns.Add(Me.columnIsPrivate)
            Me.columnIsPrivate.ColumnType = New System.Nullable(Of TorbeRel.VallaDor.ColumnType)(CType(1, Byte))
            Me.columnIsPrivate.DBIsRequired = New System.Nullable(Of Boolean)(True)
        End If
        Me.columnLink = Me.FindColumn("Link", False)
        If Me.columnLink Is Nothing Then
            Me.columnLink = New TorbeRel.VallaDor.CCCDataColumn("Link", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("a7cd5dc4-2cf6-4815-a69d-e5cfd419895e"))
            Me.Columns.Add(Me.columnLink)
            Me.columnLink.ColumnType = New System.Nullable(Of TorbeRel.VallaDor.ColumnType)(CType(1, Byte))
            Me.columnLink.DBIsRequired = New System.Nullable(Of Boolean)(False)
            ' Link values are limited to 500 characters.
            Me.columnLink.MaxLength = 500
        End If
        Me.columnMessage = Me.FindColumn("Message", False)
        If Me.columnMessage Is Nothing Then
            ' Message is a string column but sets no MaxLength, so the DataColumn default of -1
            ' leaves it unbounded.
            Me.columnMessage = New TorbeRel.VallaDor.CCCDataColumn("Message", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("c9663bfd-c68e-4ba4-a6a8-eb24a3dfbcde"))
            Me.Columns.Add(Me.columnMessage)
            Me.columnMessage.ColumnType = New System.Nullable(Of TorbeRel.VallaDor.ColumnType)(CType(1, Byte))
            Me.columnMessage.DBIsRequired = New System.Nullable(Of Boolean)(True)
        End If
        Me.columnNotification = Me.FindColumn("Notification", False)
        If Me.columnNotification Is Nothing Then
            Me.columnNotification = New TorbeRel.VallaDor.CCCDataColumn("Notification", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("5d806e10-66ee-4f6b-a148-0d7435c41e1d"))
            Me.Columns.Add(Me.columnNotification)
            Me.columnNotification.ColumnType = New System.Nullable(Of TorbeRel.VallaDor.ColumnType)(CType(5, Byte))
            Me.columnNotification.DBIsRequired = New System.Nullable(Of Boolean)(False)
            ' Notification allows up to 4000 characters, the largest limit in this table.
            Me.columnNotification.MaxLength = 4000
        End If
        Me.columnNotificationID = Me.FindColumn("NotificationID", False)
        If Me.columnNotificationID Is Nothing Then
            Me.columnNotificationID = New TorbeRel.VallaDor.CCCDataColumn("NotificationID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("f501ce7c-1973-42ed-becd-f70bd9053406"))
            Me.Columns.Add(Me.columnNotificationID)
            Me.columnNotificationID.ColumnType = New System.Nullable(Of TorbeRel.VallaDor.ColumnType)(CType(1, Byte))
            Me.columnNotificationID.DBIsRequired = New System.Nullable(Of Boolean)(True)
            ' The only column set here to reject nulls. Adding a row whose NotificationID is
            ' DBNull raises a NoNullAllowedException.
            Me.columnNotificationID.AllowDBNull = False
        End If
        Me.columnNotificationIsFor = Me.FindColumn("NotificationIsFor", False)
        If Me.columnNotificationIsFor Is Nothing Then
            Me.columnNotificationIsFor = New TorbeRel.VallaDor.CCCDataColumn("NotificationIsFor", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("079212ca-322b-4efd-af11-4105673d4b7b"))
            Me.Columns.Add(Me.columnNotificationIsFor)
            Me.columnNotificationIsFor.ColumnType = New System.Nullable(Of TorbeRel.VallaDor.ColumnType)(CType(5, Byte))
            Me.columnNotificationIsFor.DBIsRequired = New System.Nullable(Of Boolean)(False)
            ' NotificationIsFor is limited to 110 characters.
            Me.columnNotificationIsFor.MaxLength = 110
        End If
        Me.columnReportID = Me.FindColumn("ReportID", False)
        If Me.columnReportID Is Nothing Then
            Me.columnReportID = New TorbeRel.VallaDor.CCCDataColumn("ReportID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("12bff4d3-959b-447e-b0ab-a1053015b852"))
            Me.Columns.Add(Me.columnReportID)
            Me.columnReportID.ColumnType = New System.Nullable(Of TorbeRel.VallaDor.ColumnType)(CType(1, Byte))
            Me.columnReportID.DBIsRequired = New System.Nullable(Of Boolean)(False)
        End If
        Me.columnRowDescription = Me.FindColumn("RowDescription", False)
        If Me.columnRowDescription Is Nothing Then
            Me.columnRowDescription = New TorbeRel.VallaDor.CCCDataColumn("RowDescription", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("64c054a6-ea3c-4cfd-8042-bee390082d5a"))
            Me.Columns.Add(Me.columnRowDescription)
            Me.columnRowDescription.ColumnType = New System.Nullable(Of TorbeRel.VallaDor.ColumnType)(CType(1, Byte))
            Me.columnRowDescription.DBIsRequired = New System.Nullable(Of Boolean)(False)
            ' RowDescription is limited to 255 characters.
            Me.columnRowDescription.MaxLength = 255
        End If
        Me.columnRowPrimaryKeyValue = Me.FindColumn("RowPrimaryKeyValue", False)
        If Me.columnRowPrimaryKeyValue Is Nothing Then
            Me.columnRowPrimaryKeyValue = New TorbeRel.VallaDor.CCCDataColumn("RowPrimaryKeyValue", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("70579f3a-3780-4aa1-8748-fa29875c33b2"))
            Me.Columns.Add(Me.columnRowPrimaryKeyValue)
            Me.columnRowPrimaryKeyValue.ColumnType = New System.Nullable(Of TorbeRel.VallaDor.ColumnType)(CType(1, Byte))
            Me.columnRowPrimaryKeyValue.DBIsRequired = New System.Nullable(Of Boolean)(False)
            ' Key values of up to 100 characters fit. A longer key text is rejected on assignment.
            Me.columnRowPrimaryKeyValue.MaxLength = 100
        End If
        Me.columnSurname = Me.FindColumn("Surname", False)
        If Me.columnSurname Is Nothing Then
            Me.columnSurname = New TorbeRel.VallaDor.CCCDataColumn("Surname", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("18277dec-4749-48d7-8cab-fcfa0e7dfa53"))
            Me.Columns.Add(Me.columnSurname)
            Me.columnSurname.ColumnType = New System.Nullable(Of TorbeRel.VallaDor.ColumnType)(CType(2, Byte))
            Me.columnSurname.DBIsRequired = New System.Nullable(Of Boolean)(False)
            ' Surname is limited to 50 characters, matching FirstNames and UserName.
            Me.columnSurname.MaxLength = 50
        End If
        Me.columnSystemUserID = Me.FindColumn("SystemUserID", False)
        If Me.columnSystemUserID Is Nothing Then
            Me.columnSystemUserID = New TorbeRel.VallaDor.CCCDataColumn("SystemUserID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("fa9cdbd3-7ef6-4ab6-8de6-834f85c170cc"))
            Me.Columns.Add(Me.columnSystemUserID)
            Me.columnSystemUserID.ColumnType = New System.Nullable(Of TorbeRel.VallaDor.ColumnType)(CType(1, Byte))
            Me.columnSystemUserID.DBIsRequired = New System.Nullable(Of Boolean)(False)
        End If
        Me.columnTableName = Me.FindColumn("TableName", False)
        If Me.columnTableName Is Nothing Then
            Me.columnTableName = New TorbeRel.VallaDor.CCCDataColumn("TableName", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("8a31c697-31b8-455b-a1a8-f663d5a2939e"))
            Me.Columns.Add(Me.columnTableName)
            Me.columnTableName.ColumnType = New System.Nullable(Of TorbeRel.VallaDor.ColumnType)(CType(1, Byte))
            Me.columnTableName.DBIsRequired = New System.Nullable(Of Boolean)(False)
            ' TableName is limited to 128 characters.
            Me.columnTableName.MaxLength = 128
        End If
        Me.columnTitle = Me.FindColumn("Title", False)
        If Me.columnTitle Is Nothing Then
            Me.columnTitle = New TorbeRel.VallaDor.CCCDataColumn("Title", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("8229fa09-3972-470e-b0a7-ca58a8313022"))
            Me.Columns.Add(Me.columnTitle)
            Me.columnTitle.ColumnType = New System.Nullable(Of TorbeRel.VallaDor.ColumnType)(CType(1, Byte))
            Me.columnTitle.DBIsRequired = New System.Nullable(Of Boolean)(False)
            ' Title is limited to 200 characters.
            Me.columnTitle.MaxLength = 200
        End If
        Me.columnUserName = Me.FindColumn("UserName", False)
        If Me.columnUserName Is Nothing Then
            Me.columnUserName = New TorbeRel.VallaDor.CCCDataColumn("UserName", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("99641ea6-b3d9-4314-91b9-0b6df343b780"))
            Me.Columns.Add(Me.columnUserName)
            Me.columnUserName.ColumnType = New System.Nullable(Of TorbeRel.VallaDor.ColumnType)(CType(2, Byte))
            Me.columnUserName.DBIsRequired = New System.Nullable(Of Boolean)(False)
            Me.columnUserName.MaxLength = 50
        End If
        ' Added only after every column exists, because it needs the NotificationID column. The
        ' True argument marks it as the primary key, which Rows.Find in FindByNotificationID
        ' requires. InitClass runs once per instance from the constructor, so this named
        ' constraint is not added twice.
        Me.Constraints.Add(New System.Data.UniqueConstraint("PK_CCC_Notification", New System.Data.DataColumn() {Me.columnNotificationID}, True))
        ' Runs last, once every field is bound, because its first step reads the Table of the
        ' CreatedBy field.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' DataTable calls this for every row it creates or loads, so all rows are CCC_NotificationRow,
    ''' and the cast in FindByNotificationID holds.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
        Return New CCC_NotificationRow(builder)
    End Function

    ''' <summary>
    ''' Looks the row up through the primary key set by InitClass. The key goes in a one-element
    ''' array matching the single key column. An unknown key gives Nothing, and CType of Nothing
    ''' stays Nothing, so callers must test the result before use.
    ''' </summary>
    Public Function FindByNotificationID(ByVal NotificationID As System.Guid) As CCC_NotificationRow
        Return CType(Me.Rows.Find(New Object() {NotificationID}), CCC_NotificationRow)
    End Function


    ''' <summary>
    ''' Shared fixed Guid for the link from this table to the system user table, readable without an
    ''' instance. Like DataSourceID, it is rebuilt from the same text on each read.
    ''' </summary>
    Public Shared ReadOnly Property LinkCCC_NotificationToCCC_SystemUser As System.Guid
        Get
            Return New System.Guid("265bcb37-12c0-438a-b0e0-e70daa3208e3")
        End Get
    End Property
    ''' <summary>
    ''' Shared fixed Guid for the link from the notification-read table back to this one. It
    ''' compares equal on every read.
    ''' </summary>
    Public Shared ReadOnly Property LinkCCC_Notification_ReadToCCC_Notification As System.Guid
        Get
            Return New System.Guid("50cfdcb2-2cc2-4d92-9b19-df611231ca32")
        End Get
    End Property

End Class
