''' <summary>
''' Defines a typed table of report envelope recipients with ten columns, its strongly typed row
''' class, and an adapter class that adds nothing to its base. The constructor runs InitClass, which
''' creates each column with its type, length limit and GUID identifier, makes
''' ReportEnvelopeRecipientID the primary key, and then calls InitVars. InitVars looks the column
''' fields up again by name and reapplies the same identifiers and flags, but only once the cached
''' columns no longer belong to this table. Rows come from NewRowFromBuilder, and every row property
''' reads or writes through the table's column accessors. Lookups by ID depend on the primary key
''' that InitClass adds.
''' </summary>
<Global.System.Diagnostics.DebuggerStepThrough()> _
Public Class baseFENSALIX_Report_EnvelopeRecipientDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_Report_EnvelopeRecipientRow, FENSALIX_Report_EnvelopeRecipientDataTableAdapter)


#Region " Column Variables "

    ''' <summary>
    ''' Each column field is filled by InitClass and refilled by InitVars. The column accessors and
    ''' every row property read these fields, so they must be set before any row is used.
    ''' </summary>
    Private columnBooleanDataSourceColumnName As FENSALIXDataColumn

    Private columnDateDataSourceColumnName As FENSALIXDataColumn

    Private columnEmailAddressText As FENSALIXDataColumn

    Private columnLastModifiedDate As FENSALIXDataColumn

    Private columnNameText As FENSALIXDataColumn

    Private columnReportEnvelopeRecipientID As FENSALIXDataColumn

    Private columnReportID As FENSALIXDataColumn

    Private columnRole As FENSALIXDataColumn

    Private columnRoleDescription As FENSALIXDataColumn

    Private columnSequenceNumber As FENSALIXDataColumn

#End Region

#Region " Events "

    ''' <summary>
    ''' Only forwards to the base handler. It is kept as the place for per-column change handling on
    ''' this table.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

#End Region

#Region " Structors "

    ''' <summary>
    ''' Friend, so only code in this assembly can create the table. The name is passed to the base
    ''' before InitClass runs, so the columns are added to a table that already has its name.
    ''' </summary>
    Friend Sub New()
        MyBase.New("CCC_Report_EnvelopeRecipient")
        InitClass()
    End Sub

#End Region


    ''' <summary>
    ''' A new Guid is built from the same literal on every call, so callers always get an equal
    ''' value even though it is not the same instance.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID() As System.Guid
        Get
            Return New System.Guid("0c6d2c19-6db7-46f9-8b34-26ee783b2393")
        End Get
    End Property


#Region " Column Accessors "

    ''' <summary>
    ''' Checks the cached column again on each read. If the field is Nothing or belongs to another
    ''' table, FindColumn looks it up by name in this table. The True argument is passed to the base
    ''' lookup.
    ''' </summary>
    Public ReadOnly Property BooleanDataSourceColumnNameColumn() As FENSALIXDataColumn
        Get
            If (columnBooleanDataSourceColumnName Is Nothing OrElse columnBooleanDataSourceColumnName.Table IsNot Me) Then
                columnBooleanDataSourceColumnName = MyBase.FindColumn("BooleanDataSourceColumnName", True)
            End If
            Return columnBooleanDataSourceColumnName
        End Get
    End Property


    ''' <summary>
    ''' Uses the same lazy re-lookup as BooleanDataSourceColumnNameColumn, so it stays bound to this
    ''' table even if the field points elsewhere.
    ''' </summary>
    Public ReadOnly Property DateDataSourceColumnNameColumn() As FENSALIXDataColumn
        Get
            If (columnDateDataSourceColumnName Is Nothing OrElse columnDateDataSourceColumnName.Table IsNot Me) Then
                columnDateDataSourceColumnName = MyBase.FindColumn("DateDataSourceColumnName", True)
            End If
            Return columnDateDataSourceColumnName
        End Get
    End Property


    ''' <summary>
    ''' Returns the field directly with no re-lookup, so the value is only as current as the last
    ''' run of InitClass or InitVars.
    ''' </summary>
    Public ReadOnly Property EmailAddressTextColumn() As FENSALIXDataColumn
        Get
            Return columnEmailAddressText
        End Get
    End Property


    ''' <summary>
    ''' Like the other two self-checking accessors, this re-resolves the column by name whenever the
    ''' cached one is missing or belongs to a different table.
    ''' </summary>
    Public ReadOnly Property LastModifiedDateColumn() As FENSALIXDataColumn
        Get
            If (columnLastModifiedDate Is Nothing OrElse columnLastModifiedDate.Table IsNot Me) Then
                columnLastModifiedDate = MyBase.FindColumn("LastModifiedDate", True)
            End If
            Return columnLastModifiedDate
        End Get
    End Property


    Public ReadOnly Property NameTextColumn() As FENSALIXDataColumn
        Get
            Return columnNameText
        End Get
    End Property


    ''' <summary>
    ''' The row's ReportEnvelopeRecipientID property reads through this accessor. The primary key
    ''' that InitClass builds is on this same column object.
    ''' </summary>
    Public ReadOnly Property ReportEnvelopeRecipientIDColumn() As FENSALIXDataColumn
        Get
            Return columnReportEnvelopeRecipientID
        End Get
    End Property


    Public ReadOnly Property ReportIDColumn() As FENSALIXDataColumn
        Get
            Return columnReportID
        End Get
    End Property


    ''' <summary>
    ''' The column holds Int32 values. The row exposes them as the EnvelopeRecipientRole enum
    ''' through the type converter.
    ''' </summary>
    Public ReadOnly Property RoleColumn() As FENSALIXDataColumn
        Get
            Return columnRole
        End Get
    End Property


    Public ReadOnly Property RoleDescriptionColumn() As FENSALIXDataColumn
        Get
            Return columnRoleDescription
        End Get
    End Property


    Public ReadOnly Property SequenceNumberColumn() As FENSALIXDataColumn
        Get
            Return columnSequenceNumber
        End Get
    End Property


#End Region


    ''' <summary>
    ''' Rebinds all ten fields, but uses only the first column as the marker. If that column still
    ''' belongs to this table, nothing is rebound. After InitClass every field already belongs to
    ''' this table, so the call at its end changes nothing.
    ''' </summary>
    Public Overrides Sub InitVars()
        If (columnBooleanDataSourceColumnName.Table IsNot Me) Then
            ' Me.Columns returns Nothing when no column has this name. The If below then skips
            ' that column's metadata and leaves the field as Nothing.
            columnBooleanDataSourceColumnName = CType(Me.Columns("BooleanDataSourceColumnName"), FENSALIXDataColumn)
            If (columnBooleanDataSourceColumnName IsNot Nothing) Then
                ' These identifiers match the ones passed to the constructors in InitClass, so a
                ' rebound column carries the same identity as a freshly built one.
                columnBooleanDataSourceColumnName.DataSourceColumnID = New System.Guid("d5ad81ba-984b-4bfc-8a89-07aba9d1d916")
                columnBooleanDataSourceColumnName.ColumnType = ColumnType.DBColumn
                columnBooleanDataSourceColumnName.DBIsRequired = False
            End If
            columnDateDataSourceColumnName = CType(Me.Columns("DateDataSourceColumnName"), FENSALIXDataColumn)
            If (columnDateDataSourceColumnName IsNot Nothing) Then
                columnDateDataSourceColumnName.DataSourceColumnID = New System.Guid("67c4189b-3066-44af-9bbc-356e96c68061")
                columnDateDataSourceColumnName.ColumnType = ColumnType.DBColumn
                columnDateDataSourceColumnName.DBIsRequired = False
            End If
            columnEmailAddressText = CType(Me.Columns("EmailAddressText"), FENSALIXDataColumn)
            If (columnEmailAddressText IsNot Nothing) Then
                columnEmailAddressText.DataSourceColumnID = New System.Guid("116c48a5-9c8c-4edb-8266-93f0e916ed80")
                columnEmailAddressText.ColumnType = ColumnType.DBColumn
                columnEmailAddressText.DBIsRequired = False
            End If
            columnLastModifiedDate = CType(Me.Columns("LastModifiedDate"), FENSALIXDataColumn)
            If (columnLastModifiedDate IsNot Nothing) Then
                columnLastModifiedDate.DataSourceColumnID = New System.Guid("a077af45-4dbf-47ac-8465-1e20e07f262b")
                columnLastModifiedDate.ColumnType = ColumnType.DBColumn
                columnLastModifiedDate.DBIsRequired = False
            End If
            columnNameText = CType(Me.Columns("NameText"), FENSALIXDataColumn)
            If (columnNameText IsNot Nothing) Then
                columnNameText.DataSourceColumnID = New System.Guid("2ce30d22-738b-4a4d-8767-0a4da8494559")
                columnNameText.ColumnType = ColumnType.DBColumn
                columnNameText.DBIsRequired = False
            End If
            columnReportEnvelopeRecipientID = CType(Me.Columns("ReportEnvelopeRecipientID"), FENSALIXDataColumn)
            If (columnReportEnvelopeRecipientID IsNot Nothing) Then
                ' This column and the ReportID and SequenceNumber columns are the three that
                ' InitVars marks as DBIsRequired. It matches the flags set in InitClass.
                columnReportEnvelopeRecipientID.DataSourceColumnID = New System.Guid("fb75d6d7-1228-4553-97a2-1f57c9573973")
                columnReportEnvelopeRecipientID.ColumnType = ColumnType.DBColumn
                columnReportEnvelopeRecipientID.DBIsRequired = True
            End If
            columnReportID = CType(Me.Columns("ReportID"), FENSALIXDataColumn)
            If (columnReportID IsNot Nothing) Then
                columnReportID.DataSourceColumnID = New System.Guid("806fb1d1-4d0d-44d0-aa12-90b57d585411")
                columnReportID.ColumnType = ColumnType.DBColumn
                columnReportID.DBIsRequired = True
            End If
            columnRole = CType(Me.Columns("Role"), FENSALIXDataColumn)
            If (columnRole IsNot Nothing) Then
                columnRole.DataSourceColumnID = New System.Guid("26fe9b51-0dd4-4c55-acf5-539c74a769f9")
                columnRole.ColumnType = ColumnType.DBColumn
                columnRole.DBIsRequired = False
            End If
            columnRoleDescription = CType(Me.Columns("RoleDescription"), FENSALIXDataColumn)
            If (columnRoleDescription IsNot Nothing) Then
                columnRoleDescription.DataSourceColumnID = New System.Guid("9830f8b7-2e16-47f0-91f1-d07424f6fa91")
                columnRoleDescription.ColumnType = ColumnType.DBColumn
                columnRoleDescription.DBIsRequired = False
            End If
            columnSequenceNumber = CType(Me.Columns("SequenceNumber"), FENSALIXDataColumn)
            If (columnSequenceNumber IsNot Nothing) Then
                columnSequenceNumber.DataSourceColumnID = New System.Guid("16b884a3-5c40-4c4b-86ee-1f297adc57d4")
                columnSequenceNumber.ColumnType = ColumnType.DBColumn
                columnSequenceNumber.DBIsRequired = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the whole schema in a fixed order: create each column, add it, set its metadata, then
    ''' add the key. Columns must exist in Me.Columns before the UniqueConstraint can reference
    ''' them.
    ''' </summary>
    Private Sub InitClass()
        ' This is set before any column is added. Its effect belongs to the base class.
        CanRemoveColumnsNotNeeded = True
        ' The constructor takes the name, the .NET type, Nothing, element mapping for XML, and the
        ' column's GUID identifier. The same pattern repeats for all ten columns.
        columnBooleanDataSourceColumnName = New FENSALIXDataColumn("BooleanDataSourceColumnName", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("d5ad81ba-984b-4bfc-8a89-07aba9d1d916"))
        Me.Columns.Add(columnBooleanDataSourceColumnName)
        columnBooleanDataSourceColumnName.ColumnType = ColumnType.DBColumn
        columnBooleanDataSourceColumnName.DBIsRequired = False
        ' For a string column, DataColumn.MaxLength rejects longer values with an
        ' ArgumentException when they are assigned. For example, a 129-character value fails here,
        ' while 128 characters are accepted.
        columnBooleanDataSourceColumnName.MaxLength = 128
        columnDateDataSourceColumnName = New FENSALIXDataColumn("DateDataSourceColumnName", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("67c4189b-3066-44af-9bbc-356e96c68061"))
        Me.Columns.Add(columnDateDataSourceColumnName)
        columnDateDataSourceColumnName.ColumnType = ColumnType.DBColumn
        columnDateDataSourceColumnName.DBIsRequired = False
        columnDateDataSourceColumnName.MaxLength = 128
        columnEmailAddressText = New FENSALIXDataColumn("EmailAddressText", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("116c48a5-9c8c-4edb-8266-93f0e916ed80"))
        Me.Columns.Add(columnEmailAddressText)
        columnEmailAddressText.ColumnType = ColumnType.DBColumn
        columnEmailAddressText.DBIsRequired = False
        ' The email and name columns allow up to 250 characters. RoleDescription allows up to
        ' 4000.
        columnEmailAddressText.MaxLength = 250
        ' DateTime values are stored as they are. The row exposes them as Nullable(Of Date), so a
        ' DBNull reads back through the converter.
        columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("a077af45-4dbf-47ac-8465-1e20e07f262b"))
        Me.Columns.Add(columnLastModifiedDate)
        columnLastModifiedDate.ColumnType = ColumnType.DBColumn
        columnLastModifiedDate.DBIsRequired = False
        columnNameText = New FENSALIXDataColumn("NameText", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("2ce30d22-738b-4a4d-8767-0a4da8494559"))
        Me.Columns.Add(columnNameText)
        columnNameText.ColumnType = ColumnType.DBColumn
        columnNameText.DBIsRequired = False
        columnNameText.MaxLength = 250
        columnReportEnvelopeRecipientID = New FENSALIXDataColumn("ReportEnvelopeRecipientID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("fb75d6d7-1228-4553-97a2-1f57c9573973"))
        Me.Columns.Add(columnReportEnvelopeRecipientID)
        columnReportEnvelopeRecipientID.ColumnType = ColumnType.DBColumn
        columnReportEnvelopeRecipientID.DBIsRequired = True
        ' This is the only column where nulls are refused by the DataTable itself. DBIsRequired on
        ' ReportID and SequenceNumber is a separate flag and does not stop DBNull in memory.
        columnReportEnvelopeRecipientID.AllowDBNull = False
        columnReportID = New FENSALIXDataColumn("ReportID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("806fb1d1-4d0d-44d0-aa12-90b57d585411"))
        Me.Columns.Add(columnReportID)
        columnReportID.ColumnType = ColumnType.DBColumn
        columnReportID.DBIsRequired = True
        ' Role is stored as a plain Int32. The conversion to and from the enum happens only in the
        ' row property.
        columnRole = New FENSALIXDataColumn("Role", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New System.Guid("26fe9b51-0dd4-4c55-acf5-539c74a769f9"))
        Me.Columns.Add(columnRole)
        columnRole.ColumnType = ColumnType.DBColumn
        columnRole.DBIsRequired = False
        columnRoleDescription = New FENSALIXDataColumn("RoleDescription", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("9830f8b7-2e16-47f0-91f1-d07424f6fa91"))
        Me.Columns.Add(columnRoleDescription)
        columnRoleDescription.ColumnType = ColumnType.DBColumn
        columnRoleDescription.DBIsRequired = False
        columnRoleDescription.MaxLength = 4000
        columnSequenceNumber = New FENSALIXDataColumn("SequenceNumber", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New System.Guid("16b884a3-5c40-4c4b-86ee-1f297adc57d4"))
        Me.Columns.Add(columnSequenceNumber)
        columnSequenceNumber.ColumnType = ColumnType.DBColumn
        columnSequenceNumber.DBIsRequired = True
        ' The True argument makes this constraint the table's primary key. A second row with the
        ' same ReportEnvelopeRecipientID raises a ConstraintException. Rows.Find in
        ' FindByReportEnvelopeRecipientID needs this key to work.
        Me.Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_Report_EnvelopeRecipient", New System.Data.DataColumn() {columnReportEnvelopeRecipientID}, True))
        ' When InitClass reaches this line, every field belongs to this table, so InitVars leaves
        ' them as they are.
        Me.InitVars()
    End Sub

#Region " New Row Functions "

    ''' <summary>
    ''' DataTable.NewRow and row loading call this override, so every row in the table is a
    ''' FENSALIX_Report_EnvelopeRecipientRow rather than a plain DataRow.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
        Return New FENSALIX_Report_EnvelopeRecipientRow(builder)
    End Function


#End Region

#Region " Find By Functions "

    ''' <summary>
    ''' Searches by the primary key set up in InitClass. It returns Nothing when no row has the
    ''' given ID, so callers must check the result.
    ''' </summary>
    Public Function FindByReportEnvelopeRecipientID(ByVal ReportEnvelopeRecipientID As System.Guid) As FENSALIX_Report_EnvelopeRecipientRow
        Return CType(Me.Rows.Find(New Object() {ReportEnvelopeRecipientID}), FENSALIX_Report_EnvelopeRecipientRow)
    End Function


#End Region

#Region " Link Constants "

    ' Link to FENSALIX_Report
    Public Shared ReadOnly Property LinkFENSALIX_Report_EnvelopeRecipientToFENSALIX_Report() As Guid
        Get
            ' A fixed GUID that identifies the link from this table to FENSALIX_Report. Like
            ' DataSourceID, it is built from the same literal on every call.
            Return New Guid("9a1ddf0b-8e40-4b89-a9fd-9895ec840c2a")
        End Get
    End Property

#End Region


End Class

''' <summary>
''' Represents strongly named DataRow class.
''' </summary>
<Global.System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_Report_EnvelopeRecipientRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_Report_EnvelopeRecipientDataTable)

    ''' <summary>
    ''' Protected Friend, so rows are created only through NewRowFromBuilder or this assembly, never
    ''' directly by outside callers.
    ''' </summary>
    Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub


#Region " Properties "

    ''' <summary>
    ''' Every getter passes the stored value through FENSALIXDataTypeConverter, and every setter
    ''' goes through SetRowItemData, so both directions share one conversion path.
    ''' </summary>
    Public Property BooleanDataSourceColumnName() As String
        Get
            ' GetItemData reads the stored value, which may be DBNull. Convert(Of String) then
            ' turns it into the property's type.
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.BooleanDataSourceColumnNameColumn))
        End Get
        Set(Value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.BooleanDataSourceColumnNameColumn, Value)
        End Set
    End Property

    Public Property DateDataSourceColumnName() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.DateDataSourceColumnNameColumn))
        End Get
        Set(Value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DateDataSourceColumnNameColumn, Value)
        End Set
    End Property

    Public Property EmailAddressText() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.EmailAddressTextColumn))
        End Get
        Set(Value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.EmailAddressTextColumn, Value)
        End Set
    End Property

    ''' <summary>
    ''' The date is wrapped in Nullable so that a DBNull cell can be returned without an exception.
    ''' </summary>
    Public Property LastModifiedDate() As System.Nullable(Of Date)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Date))(GetItemData(Table.LastModifiedDateColumn))
        End Get
        Set(Value As System.Nullable(Of Date))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastModifiedDateColumn, Value)
        End Set
    End Property

    Public Property NameText() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.NameTextColumn))
        End Get
        Set(Value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.NameTextColumn, Value)
        End Set
    End Property

    ''' <summary>
    ''' This is exposed as Nullable even though the column refuses nulls. A row that has not been
    ''' filled in can still be read.
    ''' </summary>
    Public Property ReportEnvelopeRecipientID() As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.ReportEnvelopeRecipientIDColumn))
        End Get
        Set(Value As System.Nullable(Of System.Guid))
            ' Because this is the primary-key column, a new value that matches another row's ID
            ' goes against the unique constraint.
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ReportEnvelopeRecipientIDColumn, Value)
        End Set
    End Property

    Public Property ReportID() As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.ReportIDColumn))
        End Get
        Set(Value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ReportIDColumn, Value)
        End Set
    End Property

    ''' <summary>
    ''' The converter maps the stored Int32 onto EnvelopeRecipientRole. On the way in, the enum
    ''' value is handed to SetRowItemData for the Int32 column.
    ''' </summary>
    Public Property Role() As System.Nullable(Of EnvelopeRecipientRole)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of EnvelopeRecipientRole))(GetItemData(Table.RoleColumn))
        End Get
        Set(Value As System.Nullable(Of EnvelopeRecipientRole))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.RoleColumn, Value)
        End Set
    End Property

    Public Property RoleDescription() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.RoleDescriptionColumn))
        End Get
        Set(Value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.RoleDescriptionColumn, Value)
        End Set
    End Property

    ''' <summary>
    ''' SequenceNumber is marked DBIsRequired but not AllowDBNull False, so Nothing can be stored
    ''' and read back here.
    ''' </summary>
    Public Property SequenceNumber() As System.Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(GetItemData(Table.SequenceNumberColumn))
        End Get
        Set(Value As System.Nullable(Of Integer))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SequenceNumberColumn, Value)
        End Set
    End Property


#End Region



End Class

''' <summary>
''' The table base class takes this type as its adapter type parameter. It adds no members of its
''' own, so all behaviour comes from FENSALIXDataTableAdapter.
''' </summary>
Public Class FENSALIX_Report_EnvelopeRecipientDataTableAdapter
    Inherits EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXDataTableAdapter

#Region " Class Constructor "

    ''' <summary>
    ''' Initializes a new instance of the <see cref="FENSALIX_Report_EnvelopeRecipientDataTableAdapter"/> class.
    ''' </summary>
    Public Sub New()
        ' Only calls the base constructor and adds no setup of its own.
        MyBase.New()
    End Sub

#End Region

End Class
