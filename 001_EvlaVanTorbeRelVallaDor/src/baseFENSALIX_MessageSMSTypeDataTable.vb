' Defines a typed DataTable of SMS message type records and sets up its schema. The constructor
' names the table, then InitClass builds its eighteen columns with their types, length limits and
' per-column GUIDs, adds a primary key on MessageSMSTypeID, and finally calls InitVars. InitVars
' rebinds the cached column fields by name only when the Code field points at a column of another
' table, and it re-applies to each found column the same GUID, ColumnType and DBIsRequired values
' that InitClass used. The column properties hand out those cached fields, and fourteen of them
' look the column up again through FindColumn when the cache is empty or belongs elsewhere.
' NewRowFromBuilder and FindByMessageSMSTypeID keep rows and key lookups typed, and Option Strict
' Off lets the untyped DataColumn and DataRow results of Columns and Rows.Find be assigned to
' typed fields and return values without explicit casts.
Option Strict Off
Option Explicit On

Imports EvlaVan.TorbeRel.VallaDor.DataAccess


''' <summary>
''' DebuggerStepThrough makes the debugger step over this class's members instead of into them when
''' stepping through calling code.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseFENSALIX_MessageSMSTypeDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_MessageSMSTypeRow, FENSALIXDataTableAdapter)

    ''' <summary>
    ''' Each field caches one column of this table. Code, IsFixed, MessageSMSTypeID and UsesMSISDN
    ''' are set only by InitClass and InitVars; the other fourteen can also be reset by their
    ''' property getters.
    ''' </summary>
    Private columnCode As FENSALIXDataColumn
    Private columnContentType As FENSALIXDataColumn
    Private columnDescription As FENSALIXDataColumn
    Private columnHeaders As FENSALIXDataColumn
    Private columnIsFixed As FENSALIXDataColumn
    Private columnLastModifiedDate As FENSALIXDataColumn
    Private columnMessageSMSTypeID As FENSALIXDataColumn
    Private columnReceivedContentType As FENSALIXDataColumn
    Private columnReceivedMessageMessageElementName As FENSALIXDataColumn
    Private columnReceivedMessagePhoneElementName As FENSALIXDataColumn
    Private columnReceivedMessageTimestampElementName As FENSALIXDataColumn
    Private columnReceiveMessageURL As FENSALIXDataColumn
    Private columnRequestString As FENSALIXDataColumn
    Private columnResponsesForMessageWarning As FENSALIXDataColumn
    Private columnResponsesForServerError As FENSALIXDataColumn
    Private columnSystemSettingsNeeded As FENSALIXDataColumn
    Private columnURL As FENSALIXDataColumn
    Private columnUsesMSISDN As FENSALIXDataColumn

    ''' <summary>
    ''' This override only calls the base, so any column-change handling comes from
    ''' FENSALIXTypedDataTableBase.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    ''' <summary>
    ''' Friend limits construction to this assembly. The base constructor must run first so the
    ''' table has its name before InitClass adds columns and the named constraint.
    ''' </summary>
    Friend Sub New()
        ' This name becomes the DataTable's TableName. The constraint name
        ' PK_FENSALIX_MessageSMSType is built on the same name.
        MyBase.New("FENSALIX_MessageSMSType")
        ' InitClass runs inside the constructor, so every column and the primary key exist before
        ' any row can be created or looked up.
        InitClass()
    End Sub

    Public Overrides ReadOnly Property DataSourceID() As System.Guid
        Get
            ' A new Guid is parsed from the same literal on each call, so every instance of this
            ' table reports an equal DataSourceID.
            Return New System.Guid("d83442eb-2d83-411d-bed8-63b1e88e0a61")
        End Get
    End Property

    ''' <summary>
    ''' Unlike most getters below, this one returns the cached field as is, with no check that it
    ''' still belongs to this table. The same holds for IsFixedColumn, MessageSMSTypeIDColumn and
    ''' UsesMSISDNColumn, the four columns marked DBIsRequired = True.
    ''' </summary>
    Public ReadOnly Property CodeColumn() As FENSALIXDataColumn
        Get
            Return columnCode
        End Get
    End Property

    Public ReadOnly Property ContentTypeColumn() As FENSALIXDataColumn
        Get
            ' The column is looked up again when the cache is empty or when its Table is some
            ' other DataTable. For example, a field that still refers to another table's
            ' ContentType column fails the Table check and is replaced by this table's own
            ' ContentType column.
            If columnContentType Is Nothing OrElse columnContentType.Table IsNot Me Then
                columnContentType = FindColumn("ContentType", True)
            End If
            Return columnContentType
        End Get
    End Property

    Public ReadOnly Property DescriptionColumn() As FENSALIXDataColumn
        Get
            ' Same lazy re-lookup as ContentTypeColumn, keyed by the column name "Description".
            If columnDescription Is Nothing OrElse columnDescription.Table IsNot Me Then
                columnDescription = FindColumn("Description", True)
            End If
            Return columnDescription
        End Get
    End Property

    Public ReadOnly Property HeadersColumn() As FENSALIXDataColumn
        Get
            If columnHeaders Is Nothing OrElse columnHeaders.Table IsNot Me Then
                columnHeaders = FindColumn("Headers", True)
            End If
            Return columnHeaders
        End Get
    End Property

    Public ReadOnly Property IsFixedColumn() As FENSALIXDataColumn
        Get
            Return columnIsFixed
        End Get
    End Property

    Public ReadOnly Property LastModifiedDateColumn() As FENSALIXDataColumn
        Get
            ' The result is stored back into the field, so later calls skip FindColumn until the
            ' cached column stops belonging to this table.
            If columnLastModifiedDate Is Nothing OrElse columnLastModifiedDate.Table IsNot Me Then
                columnLastModifiedDate = FindColumn("LastModifiedDate", True)
            End If
            Return columnLastModifiedDate
        End Get
    End Property

    Public ReadOnly Property MessageSMSTypeIDColumn() As FENSALIXDataColumn
        Get
            Return columnMessageSMSTypeID
        End Get
    End Property

    Public ReadOnly Property ReceivedContentTypeColumn() As FENSALIXDataColumn
        Get
            ' The name passed to FindColumn must match the name InitClass gives the column, or the
            ' lookup cannot find it.
            If columnReceivedContentType Is Nothing OrElse columnReceivedContentType.Table IsNot Me Then
                columnReceivedContentType = FindColumn("ReceivedContentType", True)
            End If
            Return columnReceivedContentType
        End Get
    End Property

    Public ReadOnly Property ReceivedMessageMessageElementNameColumn() As FENSALIXDataColumn
        Get
            If columnReceivedMessageMessageElementName Is Nothing OrElse columnReceivedMessageMessageElementName.Table IsNot Me Then
                columnReceivedMessageMessageElementName = FindColumn("ReceivedMessageMessageElementName", True)
            End If
            Return columnReceivedMessageMessageElementName
        End Get
    End Property

    Public ReadOnly Property ReceivedMessagePhoneElementNameColumn() As FENSALIXDataColumn
        Get
            If columnReceivedMessagePhoneElementName Is Nothing OrElse columnReceivedMessagePhoneElementName.Table IsNot Me Then
                columnReceivedMessagePhoneElementName = FindColumn("ReceivedMessagePhoneElementName", True)
            End If
            Return columnReceivedMessagePhoneElementName
        End Get
    End Property

    Public ReadOnly Property ReceivedMessageTimestampElementNameColumn() As FENSALIXDataColumn
        Get
            If columnReceivedMessageTimestampElementName Is Nothing OrElse columnReceivedMessageTimestampElementName.Table IsNot Me Then
                columnReceivedMessageTimestampElementName = FindColumn("ReceivedMessageTimestampElementName", True)
            End If
            Return columnReceivedMessageTimestampElementName
        End Get
    End Property

    Public ReadOnly Property ReceiveMessageURLColumn() As FENSALIXDataColumn
        Get
            ' The property name says ReceiveMessageURL without a "d", and it matches the column
            ' name used here and in InitClass, so any rename must change all of them together.
            If columnReceiveMessageURL Is Nothing OrElse columnReceiveMessageURL.Table IsNot Me Then
                columnReceiveMessageURL = FindColumn("ReceiveMessageURL", True)
            End If
            Return columnReceiveMessageURL
        End Get
    End Property

    Public ReadOnly Property RequestStringColumn() As FENSALIXDataColumn
        Get
            If columnRequestString Is Nothing OrElse columnRequestString.Table IsNot Me Then
                columnRequestString = FindColumn("RequestString", True)
            End If
            Return columnRequestString
        End Get
    End Property

    Public ReadOnly Property ResponsesForMessageWarningColumn() As FENSALIXDataColumn
        Get
            If columnResponsesForMessageWarning Is Nothing OrElse columnResponsesForMessageWarning.Table IsNot Me Then
                ' Same lazy re-lookup pattern, keyed by "ResponsesForMessageWarning".
                columnResponsesForMessageWarning = FindColumn("ResponsesForMessageWarning", True)
            End If
            Return columnResponsesForMessageWarning
        End Get
    End Property

    Public ReadOnly Property ResponsesForServerErrorColumn() As FENSALIXDataColumn
        Get
            If columnResponsesForServerError Is Nothing OrElse columnResponsesForServerError.Table IsNot Me Then
                columnResponsesForServerError = FindColumn("ResponsesForServerError", True)
            End If
            Return columnResponsesForServerError
        End Get
    End Property

    Public ReadOnly Property SystemSettingsNeededColumn() As FENSALIXDataColumn
        Get
            If columnSystemSettingsNeeded Is Nothing OrElse columnSystemSettingsNeeded.Table IsNot Me Then
                columnSystemSettingsNeeded = FindColumn("SystemSettingsNeeded", True)
            End If
            Return columnSystemSettingsNeeded
        End Get
    End Property

    Public ReadOnly Property URLColumn() As FENSALIXDataColumn
        Get
            If columnURL Is Nothing OrElse columnURL.Table IsNot Me Then
                ' Same lazy re-lookup pattern, keyed by the column name "URL".
                columnURL = FindColumn("URL", True)
            End If
            Return columnURL
        End Get
    End Property

    Public ReadOnly Property UsesMSISDNColumn() As FENSALIXDataColumn
        Get
            ' Like CodeColumn, this returns the field without any re-lookup.
            Return columnUsesMSISDN
        End Get
    End Property

    ''' <summary>
    ''' Re-fetches every column field by name from Columns and re-applies its DataSourceColumnID,
    ''' ColumnType and DBIsRequired. It does not re-apply MaxLength or AllowDBNull, which only
    ''' InitClass sets.
    ''' </summary>
    Public Overrides Sub InitVars()

        ' Only the Code field is tested, and the other seventeen are rebound together on its
        ' result. The field must not be Nothing here, or reading .Table throws. When called at the
        ' end of InitClass, columnCode.Table is this table, so the whole block is skipped.
        If columnCode.Table IsNot Me Then

            ' The Columns name indexer returns Nothing when no column has that name, which is why
            ' each assignment below is followed by a Nothing check. The implicit narrowing to
            ' FENSALIXDataColumn throws InvalidCastException if the column found is a plain
            ' DataColumn.
            columnCode = Columns("Code")

            If columnCode IsNot Nothing Then
                ' Each GUID here must equal the one passed for the same column in InitClass, so
                ' both places have to change together.
                columnCode.DataSourceColumnID = New System.Guid("ad2bae17-cead-49c0-8220-e109041314e6")
                columnCode.ColumnType = ColumnType.DBColumn
                columnCode.DBIsRequired = True
            End If

            columnContentType = Columns("ContentType")

            If columnContentType IsNot Nothing Then
                columnContentType.DataSourceColumnID = New System.Guid("cc9cfcd1-4fd4-4636-91a1-aee8e3fb3c5f")
                columnContentType.ColumnType = ColumnType.DBColumn
                columnContentType.DBIsRequired = False
            End If

            columnDescription = Columns("Description")

            If columnDescription IsNot Nothing Then
                columnDescription.DataSourceColumnID = New System.Guid("d6c492bd-1608-4cd8-abb5-b57315cb22f0")
                columnDescription.ColumnType = ColumnType.DBColumn
                columnDescription.DBIsRequired = False
            End If

            columnHeaders = Columns("Headers")

            If columnHeaders IsNot Nothing Then
                columnHeaders.DataSourceColumnID = New System.Guid("112774f2-ae9e-4d3b-b2dc-da740bdfd532")
                columnHeaders.ColumnType = ColumnType.DBColumn
                columnHeaders.DBIsRequired = False
            End If

            ' IsFixed is one of the four columns marked DBIsRequired = True, together with Code,
            ' MessageSMSTypeID and UsesMSISDN.
            columnIsFixed = Columns("IsFixed")

            If columnIsFixed IsNot Nothing Then
                columnIsFixed.DataSourceColumnID = New System.Guid("41faba89-3015-40b1-bbe5-b1cb515ee6cb")
                columnIsFixed.ColumnType = ColumnType.DBColumn
                columnIsFixed.DBIsRequired = True
            End If

            columnLastModifiedDate = Columns("LastModifiedDate")

            If columnLastModifiedDate IsNot Nothing Then
                columnLastModifiedDate.DataSourceColumnID = New System.Guid("46ab7c06-34f0-4748-88a9-db439da8f674")
                columnLastModifiedDate.ColumnType = ColumnType.DBColumn
                columnLastModifiedDate.DBIsRequired = False
            End If

            ' The key column is rebound like the others; its AllowDBNull and primary key come only
            ' from InitClass and are not restated here.
            columnMessageSMSTypeID = Columns("MessageSMSTypeID")

            If columnMessageSMSTypeID IsNot Nothing Then
                columnMessageSMSTypeID.DataSourceColumnID = New System.Guid("3a7ec503-4664-4aa5-8b9c-26de748b5381")
                columnMessageSMSTypeID.ColumnType = ColumnType.DBColumn
                columnMessageSMSTypeID.DBIsRequired = True
            End If

            columnReceivedContentType = Columns("ReceivedContentType")

            If columnReceivedContentType IsNot Nothing Then
                columnReceivedContentType.DataSourceColumnID = New System.Guid("828f511b-adac-4cb4-8b43-262b77d40ac1")
                columnReceivedContentType.ColumnType = ColumnType.DBColumn
                columnReceivedContentType.DBIsRequired = False
            End If

            columnReceivedMessageMessageElementName = Columns("ReceivedMessageMessageElementName")

            If columnReceivedMessageMessageElementName IsNot Nothing Then
                columnReceivedMessageMessageElementName.DataSourceColumnID = New System.Guid("30a720c2-1e9e-45db-b78c-de352831ca5f")
                columnReceivedMessageMessageElementName.ColumnType = ColumnType.DBColumn
                columnReceivedMessageMessageElementName.DBIsRequired = False
            End If

            columnReceivedMessagePhoneElementName = Columns("ReceivedMessagePhoneElementName")

            If columnReceivedMessagePhoneElementName IsNot Nothing Then
                columnReceivedMessagePhoneElementName.DataSourceColumnID = New System.Guid("5723733c-dd42-4dff-81b0-6e4351d4a91f")
                columnReceivedMessagePhoneElementName.ColumnType = ColumnType.DBColumn
                columnReceivedMessagePhoneElementName.DBIsRequired = False
            End If

            columnReceivedMessageTimestampElementName = Columns("ReceivedMessageTimestampElementName")

            If columnReceivedMessageTimestampElementName IsNot Nothing Then
                columnReceivedMessageTimestampElementName.DataSourceColumnID = New System.Guid("3637aaab-0954-42d7-ad3e-e9afd166e2b3")
                columnReceivedMessageTimestampElementName.ColumnType = ColumnType.DBColumn
                columnReceivedMessageTimestampElementName.DBIsRequired = False
            End If

            columnReceiveMessageURL = Columns("ReceiveMessageURL")

            If columnReceiveMessageURL IsNot Nothing Then
                columnReceiveMessageURL.DataSourceColumnID = New System.Guid("ce59dc64-c56c-4c74-9b23-35518c860024")
                columnReceiveMessageURL.ColumnType = ColumnType.DBColumn
                columnReceiveMessageURL.DBIsRequired = False
            End If

            columnRequestString = Columns("RequestString")

            If columnRequestString IsNot Nothing Then
                columnRequestString.DataSourceColumnID = New System.Guid("08d4274e-a15f-473e-9151-95ae4ebc77b1")
                columnRequestString.ColumnType = ColumnType.DBColumn
                columnRequestString.DBIsRequired = False
            End If

            ' As with every block here, a missing column leaves the field Nothing, and the
            ' configuration is skipped for that column only.
            columnResponsesForMessageWarning = Columns("ResponsesForMessageWarning")

            If columnResponsesForMessageWarning IsNot Nothing Then
                columnResponsesForMessageWarning.DataSourceColumnID = New System.Guid("d064c56a-410d-4191-84c5-c7339d146d1c")
                columnResponsesForMessageWarning.ColumnType = ColumnType.DBColumn
                columnResponsesForMessageWarning.DBIsRequired = False
            End If

            columnResponsesForServerError = Columns("ResponsesForServerError")

            If columnResponsesForServerError IsNot Nothing Then
                columnResponsesForServerError.DataSourceColumnID = New System.Guid("d74667a0-1aef-432e-88d6-2fc1aef1c5b8")
                columnResponsesForServerError.ColumnType = ColumnType.DBColumn
                columnResponsesForServerError.DBIsRequired = False
            End If

            columnSystemSettingsNeeded = Columns("SystemSettingsNeeded")

            If columnSystemSettingsNeeded IsNot Nothing Then
                columnSystemSettingsNeeded.DataSourceColumnID = New System.Guid("cb6200c5-b988-449e-b389-0b1a78488fcc")
                columnSystemSettingsNeeded.ColumnType = ColumnType.DBColumn
                columnSystemSettingsNeeded.DBIsRequired = False
            End If

            columnURL = Columns("URL")

            If columnURL IsNot Nothing Then
                columnURL.DataSourceColumnID = New System.Guid("a0109d90-6337-4020-b092-871e4423ec65")
                columnURL.ColumnType = ColumnType.DBColumn
                columnURL.DBIsRequired = False
            End If

            ' Last column handled; the Boolean UsesMSISDN column is marked required just as
            ' InitClass marks it.
            columnUsesMSISDN = Columns("UsesMSISDN")

            If columnUsesMSISDN IsNot Nothing Then
                columnUsesMSISDN.DataSourceColumnID = New System.Guid("9b0c58b2-9ac2-465c-aac2-94076d5cfedb")
                columnUsesMSISDN.ColumnType = ColumnType.DBColumn
                columnUsesMSISDN.DBIsRequired = True
            End If

        End If

    End Sub

    ''' <summary>
    ''' Builds the schema in a fixed order. Each column is created and added to Columns before its
    ''' ColumnType, DBIsRequired and MaxLength are set, then the primary key is added, then InitVars
    ''' is called.
    ''' </summary>
    Private Sub InitClass()

        ' This is set before any column is added.
        Me.CanRemoveColumnsNotNeeded = True

        ' The constructor takes the column name, the .NET type, Nothing, the Element mapping for
        ' XML serialization, and the column's fixed GUID.
        columnCode = New FENSALIXDataColumn("Code", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("ad2bae17-cead-49c0-8220-e109041314e6"))
        Columns.Add(columnCode)
        columnCode.ColumnType = ColumnType.DBColumn
        columnCode.DBIsRequired = True
        ' With MaxLength 50 on a String column, the DataTable rejects longer values. For example,
        ' assigning a 51-character Code raises an ArgumentException, while 50 characters are
        ' accepted.
        columnCode.MaxLength = 50

        columnContentType = New FENSALIXDataColumn("ContentType", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("cc9cfcd1-4fd4-4636-91a1-aee8e3fb3c5f"))
        Columns.Add(columnContentType)
        columnContentType.ColumnType = ColumnType.DBColumn
        columnContentType.DBIsRequired = False
        columnContentType.MaxLength = 50

        ' Description has no MaxLength, so it keeps the DataColumn default of -1, which means no
        ' length limit. The same applies to Headers, ReceiveMessageURL, RequestString, both
        ' Responses columns, SystemSettingsNeeded and URL.
        columnDescription = New FENSALIXDataColumn("Description", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("d6c492bd-1608-4cd8-abb5-b57315cb22f0"))
        Columns.Add(columnDescription)
        columnDescription.ColumnType = ColumnType.DBColumn
        columnDescription.DBIsRequired = False

        columnHeaders = New FENSALIXDataColumn("Headers", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("112774f2-ae9e-4d3b-b2dc-da740bdfd532"))
        Columns.Add(columnHeaders)
        columnHeaders.ColumnType = ColumnType.DBColumn
        columnHeaders.DBIsRequired = False

        ' DBIsRequired is set, but AllowDBNull keeps its default of True, so the DataTable itself
        ' still accepts DBNull in IsFixed. The same is true of Code and UsesMSISDN.
        columnIsFixed = New FENSALIXDataColumn("IsFixed", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("41faba89-3015-40b1-bbe5-b1cb515ee6cb"))
        Columns.Add(columnIsFixed)
        columnIsFixed.ColumnType = ColumnType.DBColumn
        columnIsFixed.DBIsRequired = True

        ' LastModifiedDate is the only DateTime column, and it is optional.
        columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("46ab7c06-34f0-4748-88a9-db439da8f674"))
        Columns.Add(columnLastModifiedDate)
        columnLastModifiedDate.ColumnType = ColumnType.DBColumn
        columnLastModifiedDate.DBIsRequired = False

        ' MessageSMSTypeID is a Guid and is the column the primary key below is built on.
        columnMessageSMSTypeID = New FENSALIXDataColumn("MessageSMSTypeID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("3a7ec503-4664-4aa5-8b9c-26de748b5381"))
        Columns.Add(columnMessageSMSTypeID)
        columnMessageSMSTypeID.ColumnType = ColumnType.DBColumn
        columnMessageSMSTypeID.DBIsRequired = True
        ' Of all the columns, only this one is set to AllowDBNull = False here. The primary key
        ' added later also disallows DBNull in it.
        columnMessageSMSTypeID.AllowDBNull = False

        columnReceivedContentType = New FENSALIXDataColumn("ReceivedContentType", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("828f511b-adac-4cb4-8b43-262b77d40ac1"))
        Columns.Add(columnReceivedContentType)
        columnReceivedContentType.ColumnType = ColumnType.DBColumn
        columnReceivedContentType.DBIsRequired = False
        ' The received-message columns allow up to 100 characters, so a value of 101 characters is
        ' rejected. The same limit applies to the three element-name columns below.
        columnReceivedContentType.MaxLength = 100

        columnReceivedMessageMessageElementName = New FENSALIXDataColumn("ReceivedMessageMessageElementName", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("30a720c2-1e9e-45db-b78c-de352831ca5f"))
        Columns.Add(columnReceivedMessageMessageElementName)
        columnReceivedMessageMessageElementName.ColumnType = ColumnType.DBColumn
        columnReceivedMessageMessageElementName.DBIsRequired = False
        columnReceivedMessageMessageElementName.MaxLength = 100

        columnReceivedMessagePhoneElementName = New FENSALIXDataColumn("ReceivedMessagePhoneElementName", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("5723733c-dd42-4dff-81b0-6e4351d4a91f"))
        Columns.Add(columnReceivedMessagePhoneElementName)
        columnReceivedMessagePhoneElementName.ColumnType = ColumnType.DBColumn
        columnReceivedMessagePhoneElementName.DBIsRequired = False
        columnReceivedMessagePhoneElementName.MaxLength = 100

        columnReceivedMessageTimestampElementName = New FENSALIXDataColumn("ReceivedMessageTimestampElementName", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("3637aaab-0954-42d7-ad3e-e9afd166e2b3"))
        Columns.Add(columnReceivedMessageTimestampElementName)
        columnReceivedMessageTimestampElementName.ColumnType = ColumnType.DBColumn
        columnReceivedMessageTimestampElementName.DBIsRequired = False
        columnReceivedMessageTimestampElementName.MaxLength = 100

        ' URL-like strings get no MaxLength, unlike the element-name columns just above.
        columnReceiveMessageURL = New FENSALIXDataColumn("ReceiveMessageURL", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("ce59dc64-c56c-4c74-9b23-35518c860024"))
        Columns.Add(columnReceiveMessageURL)
        columnReceiveMessageURL.ColumnType = ColumnType.DBColumn
        columnReceiveMessageURL.DBIsRequired = False

        columnRequestString = New FENSALIXDataColumn("RequestString", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("08d4274e-a15f-473e-9151-95ae4ebc77b1"))
        Columns.Add(columnRequestString)
        columnRequestString.ColumnType = ColumnType.DBColumn
        columnRequestString.DBIsRequired = False

        columnResponsesForMessageWarning = New FENSALIXDataColumn("ResponsesForMessageWarning", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("d064c56a-410d-4191-84c5-c7339d146d1c"))
        Columns.Add(columnResponsesForMessageWarning)
        columnResponsesForMessageWarning.ColumnType = ColumnType.DBColumn
        columnResponsesForMessageWarning.DBIsRequired = False

        columnResponsesForServerError = New FENSALIXDataColumn("ResponsesForServerError", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("d74667a0-1aef-432e-88d6-2fc1aef1c5b8"))
        Columns.Add(columnResponsesForServerError)
        columnResponsesForServerError.ColumnType = ColumnType.DBColumn
        columnResponsesForServerError.DBIsRequired = False

        columnSystemSettingsNeeded = New FENSALIXDataColumn("SystemSettingsNeeded", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("cb6200c5-b988-449e-b389-0b1a78488fcc"))
        Columns.Add(columnSystemSettingsNeeded)
        columnSystemSettingsNeeded.ColumnType = ColumnType.DBColumn
        columnSystemSettingsNeeded.DBIsRequired = False

        columnURL = New FENSALIXDataColumn("URL", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("a0109d90-6337-4020-b092-871e4423ec65"))
        Columns.Add(columnURL)
        columnURL.ColumnType = ColumnType.DBColumn
        columnURL.DBIsRequired = False

        ' UsesMSISDN is the second Boolean column, and it is marked DBIsRequired = True like
        ' IsFixed.
        columnUsesMSISDN = New FENSALIXDataColumn("UsesMSISDN", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("9b0c58b2-9ac2-465c-aac2-94076d5cfedb"))
        Columns.Add(columnUsesMSISDN)
        columnUsesMSISDN.ColumnType = ColumnType.DBColumn
        columnUsesMSISDN.DBIsRequired = True

        ' The final True makes this unique constraint the table's PrimaryKey. Two rows with the
        ' same MessageSMSTypeID cause a ConstraintException while constraints are enforced, and
        ' Rows.Find in FindByMessageSMSTypeID depends on this key.
        Me.Constraints.Add(New UniqueConstraint("PK_FENSALIX_MessageSMSType", New DataColumn() {columnMessageSMSTypeID}, True))

        ' This call runs after every field is set and every column is added, so the Table check on
        ' columnCode inside InitVars passes and nothing is rebound.
        InitVars()
    End Sub

    ''' <summary>
    ''' DataTable.NewRow creates its rows through this override, so every row in the table is a
    ''' FENSALIX_MessageSMSTypeRow and never a plain DataRow.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New FENSALIX_MessageSMSTypeRow(builder)
    End Function

    ''' <summary>
    ''' Looks up one row by its primary key value. For example, a Guid g that matches the
    ''' MessageSMSTypeID of one row returns that row, and a g that matches no row returns Nothing.
    ''' </summary>
    Public Function FindByMessageSMSTypeID(ByVal MessageSMSTypeID As System.Guid) As FENSALIX_MessageSMSTypeRow
        ' Rows.Find needs a primary key, so it throws MissingPrimaryKeyException if the constraint
        ' from InitClass has been removed. Option Strict Off lets the DataRow it returns be passed
        ' back as a FENSALIX_MessageSMSTypeRow without an explicit cast, and NewRowFromBuilder
        ' ensures rows are of that type.
        Return Me.Rows.Find(New Object() {MessageSMSTypeID})
    End Function

End Class
