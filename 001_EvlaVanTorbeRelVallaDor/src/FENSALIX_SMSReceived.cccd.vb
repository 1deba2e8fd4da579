' Holds received text messages in a typed table with a typed row, plus an adapter that adds
' nothing to its base. The base table builds six columns in InitClass, reusing any already
' present, and caches them in fields. InitVars and three of the column getters keep those fields
' pointed at this table. Each message can carry a UniqueMessageID of the form key-0000000042,
' built by NewRow and read back by FindLastReceivedMessageID, which queries for the highest ID
' under a key. The zero padding is what makes that string order agree with numeric order.
' DeleteOlderData prunes rows by ReceivedDate.
Option Strict On
Option Explicit On
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Table of received messages. Create it through FENSALIXObjectFactory; the public constructor only
''' carries an obsolete warning that points callers there.
''' </summary>
Public Class FENSALIX_SMSReceivedDataTable
    Inherits baseFENSALIX_SMSReceivedDataTable


    ''' <summary>
    ''' Passing False makes use of this constructor a compiler warning rather than an error. The
    ''' empty body still runs the base table's constructor implicitly, and that constructor builds
    ''' the columns.
    ''' </summary>
    <Obsolete("Use FENSALIXObjectFactory to create this DataTable", False)>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' The Boolean is never read; it only gives this overload a signature distinct from the
    ''' obsolete one, so derived code can construct the table without the warning.
    ''' </summary>
    Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
    End Sub

    Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub


    ''' <summary>
    ''' Returns False unconditionally, so the table reports that changes to received messages are
    ''' not to be audited.
    ''' </summary>
    Public Overrides ReadOnly Property ShouldRecordAuditTrail As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Deletes each row whose ReceivedDate is on or before now minus LengthOfTimeInMonth months,
    ''' without loading the rows first. With 6, the cutoff is six months before
    ''' FENSALIXDateTimeLibrary.Now. With 0, the cutoff is now, so every row dated up to now is
    ''' removed. A negative count moves the cutoff into the future. UserProps defaults to Nothing
    ''' and is handed to the table as is.
    ''' </summary>
    Public Shared Sub DeleteOlderData(LengthOfTimeInMonth As Integer, Optional UserProps As FENSALIXUserProps = Nothing)
        Dim Data As FENSALIX_SMSReceivedDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SMSReceivedDataTable)
        Data.UserProps = UserProps
        Dim filter As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Data)
        With filter
            .Columns.AddAllColumns(False, False)

            .Filters.SetColumnFilter(Data.ReceivedDateColumn,
                                     FENSALIXDateTimeLibrary.Now.AddMonths(-LengthOfTimeInMonth),
                                     FilterOperator.OperatorLessThanOrEquals)
        End With
        Data.TableAdapter.Delete(Data, filter)
    End Sub

    ''' <summary>
    ''' Returns the numeric part of the highest UniqueMessageID under strKey, or Nothing when no row
    ''' matches. For key GW with stored IDs GW-0000000042 and GW-0000000105, the descending sort
    ''' puts GW-0000000105 first and the result is 105.
    ''' </summary>
    Public Shared Function FindLastReceivedMessageID(strKey As String) As Integer?
        FENSALIXCheck.CheckNotBlank(strKey, "strKey")

        Dim Data As FENSALIX_SMSReceivedDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SMSReceivedDataTable)
        Dim filter As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Data)
        With filter
            ' The sort is on the string, so it agrees with numeric order only because NewRow pads
            ' every number to ten digits. Unpadded IDs such as GW-9 and GW-10 would sort GW-9
            ' first and return 9.
            .Filters.SetColumnFilter(Data.UniqueMessageIDColumn, strKey & "-*", FilterOperator.OperatorLike)
            .SortOrders.SetColumnSortOrder(SortDirection.Descending, Data.UniqueMessageIDColumn)
            ' Only UniqueMessageID, the one value parsed below, and the primary key columns are
            ' selected.
            .Columns.EnsureColumnIsSelected(False, False, Data.UniqueMessageIDColumn)
            .Columns.AddPKColumns()
        End With
        ' Combined with the descending sort, a limit of one row loads only the highest ID; Count
        ' is 0 when nothing matches.
        Data.RowLoadLimit = 1
        Data.TableAdapter.Load(Data, filter)
        If Data.Count = 1 Then
            ' Splitting at the last hyphen lets the key itself contain hyphens: A-B-0000000007
            ' yields 0000000007 and then 7. A suffix that is not a number makes CInt throw
            ' InvalidCastException.
            Dim location = Data(0).UniqueMessageID.LastIndexOf("-"c)
            Return CInt(Data(0).UniqueMessageID.Substring(location + 1))
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Builds a row with the table's defaults and fills it; UniqueMessageID becomes strKey, a
    ''' hyphen, and MessageID left-padded with zeros to ten characters.
    ''' </summary>
    Public Function NewRow(ReceivedDate As Date, MobileNo As String, Message As String, MessageID As Integer?, strKey As String) As FENSALIX_SMSReceivedRow

        Dim ReceivedRow As FENSALIX_SMSReceivedRow = CType(NewRowWithDefaults(), FENSALIX_SMSReceivedRow)

        ReceivedRow.ReceivedDate = ReceivedDate
        ReceivedRow.MobileNo = MobileNo
        ReceivedRow.Message = Message
        If MessageID.HasValue Then
            ' 42 becomes 0000000042, giving GW-0000000042 for key GW; a non-negative Integer has
            ' at most ten digits, so each one ends up exactly ten long. A negative ID such as -5
            ' becomes 00000000-5, which FindLastReceivedMessageID reads back as 5 after splitting
            ' at the last hyphen.
            Dim strMsg As New System.Text.StringBuilder(CStr(MessageID.Value))
            Do While strMsg.Length < 10
                strMsg.Insert(0, "0")
            Loop
            ReceivedRow.UniqueMessageID = String.Format("{0}-{1}", strKey, strMsg.ToString)
        Else
            ' Without a MessageID the row gets no unique ID and strKey goes unused.
            ReceivedRow.UniqueMessageID = Nothing
        End If

        Return ReceivedRow

    End Function

    ''' <summary>
    ''' Left empty, so rows of this table receive no defaults from metadata through this override.
    ''' </summary>
    Public Overrides Sub DefaultValuesFromMetaData(Row As FENSALIXDataRow)

    End Sub

    ''' <summary>
    ''' Left empty, so no linked columns are filled for rows of this table.
    ''' </summary>
    Public Overrides Sub SetLinkedColumns(Row As FENSALIXDataRow,
                                          ColumnsAlreadyLoaded() As FENSALIXDataColumn,
                                          LinkedColumnsNeeded() As FENSALIXDataColumn)

    End Sub

End Class

<System.Diagnostics.DebuggerStepThrough()>
Public Class baseFENSALIX_SMSReceivedDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_SMSReceivedRow, FENSALIX_SMSReceivedDataTableAdapter)

    ''' <summary>
    ''' Column caches set by InitClass and refreshed by InitVars; each can hold Nothing when
    ''' InitVars finds no column of that name.
    ''' </summary>
    Private columnCategories As CCCDataColumn
    Private columnMessage As CCCDataColumn
    Private columnMobileNo As CCCDataColumn
    Private columnReceivedDate As CCCDataColumn
    Private columnSMSReceivedID As CCCDataColumn
    Private columnUniqueMessageID As CCCDataColumn

    Protected Overrides Sub OnColumnChanged(e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub


    ''' <summary>
    ''' Passes the table name to the base constructor before InitClass, so Columns exists when
    ''' InitClass looks columns up and adds them.
    ''' </summary>
    Friend Sub New()
        MyBase.New("FENSALIX_SMSReceived")
        InitClass()
    End Sub

    Public Overrides ReadOnly Property DataSourceID As System.Guid
        Get
            Return New System.Guid("8e740f9a-e7a0-45c1-928a-133cb6fc0aa0")
        End Get
    End Property

    ''' <summary>
    ''' Fetches the column again when the cache is empty or points at another table's column;
    ''' MessageColumn and UniqueMessageIDColumn follow the same pattern.
    ''' </summary>
    Public ReadOnly Property CategoriesColumn() As CCCDataColumn
        Get
            If columnCategories Is Nothing OrElse columnCategories.Table IsNot Me Then
                columnCategories = FindColumn("Categories", True)
            End If
            Return columnCategories
        End Get
    End Property

    Public ReadOnly Property MessageColumn() As CCCDataColumn
        Get
            If columnMessage Is Nothing OrElse columnMessage.Table IsNot Me Then
                columnMessage = FindColumn("Message", True)
            End If
            Return columnMessage
        End Get
    End Property

    ''' <summary>
    ''' Returns the cached field without a fresh lookup, unlike CategoriesColumn, so it is only as
    ''' current as the last InitClass or InitVars; ReceivedDateColumn and SMSReceivedIDColumn behave
    ''' the same way.
    ''' </summary>
    Public ReadOnly Property MobileNoColumn() As CCCDataColumn
        Get
            Return columnMobileNo
        End Get
    End Property

    Public ReadOnly Property ReceivedDateColumn() As CCCDataColumn
        Get
            Return columnReceivedDate
        End Get
    End Property

    Public ReadOnly Property SMSReceivedIDColumn() As CCCDataColumn
        Get
            Return columnSMSReceivedID
        End Get
    End Property

    Public ReadOnly Property UniqueMessageIDColumn() As CCCDataColumn
        Get
            If columnUniqueMessageID Is Nothing OrElse columnUniqueMessageID.Table IsNot Me Then
                columnUniqueMessageID = FindColumn("UniqueMessageID", True)
            End If
            Return columnUniqueMessageID
        End Get
    End Property

    ''' <summary>
    ''' Categories stands in for all six fields: the columns are read again from Columns only when
    ''' columnCategories is Nothing or belongs to another table.
    ''' Each lookup can yield Nothing when the column is absent, so each result is checked.
    ''' </summary>
    Public Overrides Sub InitVars()
        If columnCategories Is Nothing OrElse columnCategories.Table IsNot Me Then
            columnCategories = CType(Columns("Categories"), CCCDataColumn)
            If columnCategories IsNot Nothing Then
                columnCategories.DataSourceColumnID = New System.Guid("83e9aeeb-bb45-402d-a1e9-aefd5d7d5932")
                columnCategories.ColumnType = ColumnType.DBColumn
                columnCategories.DBIsRequired = False
            End If
            columnMessage = CType(Columns("Message"), CCCDataColumn)
            If columnMessage IsNot Nothing Then
                columnMessage.DataSourceColumnID = New System.Guid("93c6ef78-fada-43b8-9957-2689804b04e6")
                columnMessage.ColumnType = ColumnType.DBColumn
                columnMessage.DBIsRequired = False
            End If
            columnMobileNo = CType(Columns("MobileNo"), CCCDataColumn)
            If columnMobileNo IsNot Nothing Then
                columnMobileNo.DataSourceColumnID = New System.Guid("f8b8a116-b8b7-4a48-bdf6-aa92f95eea70")
                columnMobileNo.ColumnType = ColumnType.DBColumn
                columnMobileNo.DBIsRequired = False
            End If
            columnReceivedDate = CType(Columns("ReceivedDate"), CCCDataColumn)
            If columnReceivedDate IsNot Nothing Then
                columnReceivedDate.DataSourceColumnID = New System.Guid("93d267c1-1546-4f9d-ac42-4d804fa66310")
                columnReceivedDate.ColumnType = ColumnType.DBColumn
                columnReceivedDate.DBIsRequired = False
            End If
            ' SMSReceivedID is the only column marked DBIsRequired, matching its use as the
            ' primary key.
            columnSMSReceivedID = CType(Columns("SMSReceivedID"), CCCDataColumn)
            If columnSMSReceivedID IsNot Nothing Then
                columnSMSReceivedID.DataSourceColumnID = New System.Guid("858b451d-b7a8-42bc-9779-07b792be0579")
                columnSMSReceivedID.ColumnType = ColumnType.DBColumn
                columnSMSReceivedID.DBIsRequired = True
            End If
            columnUniqueMessageID = CType(Columns("UniqueMessageID"), CCCDataColumn)
            If columnUniqueMessageID IsNot Nothing Then
                columnUniqueMessageID.DataSourceColumnID = New System.Guid("51af03b0-0188-4b89-b997-06dedb292304")
                columnUniqueMessageID.ColumnType = ColumnType.DBColumn
                columnUniqueMessageID.DBIsRequired = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Finds each column or else creates it with its type and identifier, so columns already
    ''' present are reused rather than added twice. Created columns get a MaxLength of 255 for
    ''' Categories and UniqueMessageID and 20 for MobileNo. A UniqueMessageID made of key, hyphen
    ''' and ten digits therefore leaves 244 characters for the key.
    ''' </summary>
    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = True
        columnCategories = FindColumn("Categories", False)
        If columnCategories Is Nothing Then
            columnCategories = New CCCDataColumn("Categories", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("83e9aeeb-bb45-402d-a1e9-aefd5d7d5932"))
            Me.Columns.Add(columnCategories)
            columnCategories.ColumnType = ColumnType.DBColumn
            columnCategories.DBIsRequired = False
            columnCategories.MaxLength = 255
        End If
        columnMessage = FindColumn("Message", False)
        If columnMessage Is Nothing Then
            columnMessage = New CCCDataColumn("Message", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("93c6ef78-fada-43b8-9957-2689804b04e6"))
            Me.Columns.Add(columnMessage)
            columnMessage.ColumnType = ColumnType.DBColumn
            columnMessage.DBIsRequired = False
        End If
        columnMobileNo = FindColumn("MobileNo", False)
        If columnMobileNo Is Nothing Then
            columnMobileNo = New CCCDataColumn("MobileNo", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("f8b8a116-b8b7-4a48-bdf6-aa92f95eea70"))
            Me.Columns.Add(columnMobileNo)
            columnMobileNo.ColumnType = ColumnType.DBColumn
            columnMobileNo.DBIsRequired = False
            columnMobileNo.MaxLength = 20
        End If
        columnReceivedDate = FindColumn("ReceivedDate", False)
        If columnReceivedDate Is Nothing Then
            columnReceivedDate = New CCCDataColumn("ReceivedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("93d267c1-1546-4f9d-ac42-4d804fa66310"))
            Me.Columns.Add(columnReceivedDate)
            columnReceivedDate.ColumnType = ColumnType.DBColumn
            columnReceivedDate.DBIsRequired = False
        End If
        columnSMSReceivedID = FindColumn("SMSReceivedID", False)
        If columnSMSReceivedID Is Nothing Then
            columnSMSReceivedID = New CCCDataColumn("SMSReceivedID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("858b451d-b7a8-42bc-9779-07b792be0579"))
            Me.Columns.Add(columnSMSReceivedID)
            columnSMSReceivedID.ColumnType = ColumnType.DBColumn
            columnSMSReceivedID.DBIsRequired = True
            ' AllowDBNull is False only for this column, so no row can hold a null key; it is set
            ' only when the column is created here.
            columnSMSReceivedID.AllowDBNull = False
        End If
        columnUniqueMessageID = FindColumn("UniqueMessageID", False)
        If columnUniqueMessageID Is Nothing Then
            columnUniqueMessageID = New CCCDataColumn("UniqueMessageID", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("51af03b0-0188-4b89-b997-06dedb292304"))
            Me.Columns.Add(columnUniqueMessageID)
            columnUniqueMessageID.ColumnType = ColumnType.DBColumn
            columnUniqueMessageID.DBIsRequired = False
            columnUniqueMessageID.MaxLength = 255
        End If
        ' Passing True makes this constraint the table's primary key, which Rows.Find in
        ' FindBySMSReceivedID requires. The constraint is added whether the key column was found
        ' or created.
        Me.Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_SMSReceived", New System.Data.DataColumn() {columnSMSReceivedID}, True))
        ' After the lookups above, columnCategories already belongs to this table, so InitVars
        ' skips its block here and the settings above stand.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' Makes the DataTable create FENSALIX_SMSReceivedRow instances for every new or loaded row.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(builder As System.Data.DataRowBuilder) As System.Data.DataRow
        Return New FENSALIX_SMSReceivedRow(builder)
    End Function

    Public Function FindBySMSReceivedID(SMSReceivedID As System.Guid) As FENSALIX_SMSReceivedRow
        ' Rows.Find uses the primary key set in InitClass and returns Nothing when no row has this
        ' ID.
        Return CType(Me.Rows.Find(New Object() {SMSReceivedID}), FENSALIX_SMSReceivedRow)
    End Function

End Class

<System.Diagnostics.DebuggerStepThrough()>
Public Class FENSALIX_SMSReceivedRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_SMSReceivedDataTable)

    Protected Friend Sub New(rb As System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub

    Public Property Categories() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.CategoriesColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CategoriesColumn, value)
        End Set
    End Property

    Public Property Message() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.MessageColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.MessageColumn, value)
        End Set
    End Property

    Public Property MobileNo() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.MobileNoColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.MobileNoColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' DeleteOlderData compares this date with its cutoff.
    ''' </summary>
    Public Property ReceivedDate() As System.Nullable(Of Date)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Date))(GetItemData(Table.ReceivedDateColumn))
        End Get
        Set(value As System.Nullable(Of Date))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ReceivedDateColumn, value)
        End Set
    End Property

    Public Property SMSReceivedID() As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.SMSReceivedIDColumn))
        End Get
        Set(value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SMSReceivedIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Holds strKey, a hyphen and a ten-digit zero-padded number as built by NewRow;
    ''' FindLastReceivedMessageID parses the part after the last hyphen.
    ''' </summary>
    Public Property UniqueMessageID() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.UniqueMessageIDColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.UniqueMessageIDColumn, value)
        End Set
    End Property

End Class

''' <summary>
''' Declares no members; the table's TableAdapter is of this type and relies entirely on
''' FENSALIXDataTableAdapter.
''' </summary>
Public Class FENSALIX_SMSReceivedDataTableAdapter
    Inherits FENSALIXDataTableAdapter

End Class
