' Defines the typed table for user defined field lookup values and the row type that reads and
' writes it. The constructor names the table and runs InitClass, which creates seven columns,
' makes UDFLookupValuesID the primary key and then calls InitVars. InitVars rebinds each column
' field to the column of the same name in Columns and restamps its column GUID, type and required
' flag. It returns at once while the DataSourceColumnName field already belongs to this table,
' which is the case right after InitClass. Row properties reach data only through the table's
' column properties.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

<System.Diagnostics.DebuggerStepThrough()> _
Partial Public Class baseFENSALIX_UserDefinedFieldLookupValuesDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_UserDefinedFieldLookupValuesRow, FENSALIXDataTableAdapter)

    ''' <summary>
    ''' Cached column references, set by InitClass and refreshed by InitVars; the properties for
    ''' DataSourceID, Description, IsEnabled and UDFLookupValuesID return them with no fallback
    ''' lookup, so they depend entirely on these fields being bound.
    ''' </summary>
    Private columnDataSourceColumnName As FENSALIXDataColumn
    Private columnDataSourceID As FENSALIXDataColumn
    Private columnDescription As FENSALIXDataColumn
    Private columnIsEnabled As FENSALIXDataColumn
    Private columnLastModifiedDate As FENSALIXDataColumn
    Private columnUDFLookupValuesID As FENSALIXDataColumn
    Private columnValue As FENSALIXDataColumn

    ''' <summary>
    ''' Passes every column change straight to the base class with no extra handling of its own.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    Friend Sub New()
        MyBase.New("FENSALIX_UserDefinedFieldLookupValues")

        ' Columns and the primary key must exist before any column property or row accessor runs,
        ' so InitClass is called here rather than on first use.
        InitClass()

    End Sub

#Region "Default properties"

    ''' <summary>
    ''' Get the ID of the DataSource that this represents
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>Note that the datasource ID must be declared in this class rather than the base, because theable may be used for an update only of a 
    ''' subset of the data loaded into a user defined field (subset of columns)</remarks>
    Public Overrides ReadOnly Property DataSourceID() As Guid
        Get
            ' A fixed identifier for the data source behind this table; each call builds a new but
            ' equal Guid value.
            Return New Guid("306c3acc-c18a-4f0f-85fe-17ac815fac11")
        End Get
    End Property

    ''' <summary>
    ''' If the cached field is Nothing or points at a column owned by another table, it is looked up
    ''' again by name through FindColumn and cached, so a stale reference is replaced on the next
    ''' access instead of being used.
    ''' </summary>
    Public ReadOnly Property DataSourceColumnNameColumn() As FENSALIXDataColumn
        Get
            ' 21nov03 BUG#: 4791
            If columnDataSourceColumnName Is Nothing OrElse Not columnDataSourceColumnName.Table Is Me Then
                columnDataSourceColumnName = FindColumn("DataSourceColumnName", True)
            End If
            Return columnDataSourceColumnName
        End Get
    End Property

    ''' <summary>
    ''' Returns the field as it stands; if InitVars ran against a Columns collection without a
    ''' DataSourceID column, this is Nothing, because the DataColumnCollection string indexer
    ''' returns Nothing for an unknown name.
    ''' </summary>
    Public ReadOnly Property DataSourceIDColumn() As FENSALIXDataColumn
        Get
            Return columnDataSourceID
        End Get
    End Property

    Public ReadOnly Property DescriptionColumn() As FENSALIXDataColumn
        Get
            Return columnDescription
        End Get
    End Property

    Public ReadOnly Property IsEnabledColumn() As FENSALIXDataColumn
        Get
            Return columnIsEnabled
        End Get
    End Property

    ''' <summary>
    ''' Same re-lookup rule as DataSourceColumnNameColumn; ValueColumn is the only other property in
    ''' this table that recovers this way.
    ''' </summary>
    Public ReadOnly Property LastModifiedDateColumn() As FENSALIXDataColumn
        Get
            ' 21nov03 BUG#: 4791
            If columnLastModifiedDate Is Nothing OrElse Not columnLastModifiedDate.Table Is Me Then
                columnLastModifiedDate = FindColumn("LastModifiedDate", True)
            End If
            Return columnLastModifiedDate
        End Get
    End Property

    Public ReadOnly Property UDFLookupValuesIDColumn() As FENSALIXDataColumn
        Get
            Return columnUDFLookupValuesID
        End Get
    End Property

    Public ReadOnly Property ValueColumn() As FENSALIXDataColumn
        Get
            ' 21nov03 BUG#: 4791
            If columnValue Is Nothing OrElse Not columnValue.Table Is Me Then
                columnValue = FindColumn("Value", True)
            End If
            Return columnValue
        End Get
    End Property

#End Region

#Region "Table Methods"

    ''' <summary>
    ''' This method should be overwritten in the child table to initialize the column variables
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub InitVars()

        ' If we've already initialized this construct, get outta here.
        If columnDataSourceColumnName.Table Is Me Then Exit Sub

        ' Each block binds the field to whatever column of that name the table now holds, skips it
        ' when absent, and stamps the same column GUID and required flag that InitClass used, so
        ' both paths leave a column in the same state; MaxLength and the auto-increment settings
        ' are not reapplied here.
        columnDataSourceColumnName = MyBase.Columns("DataSourceColumnName")
        If Not columnDataSourceColumnName Is Nothing Then
            columnDataSourceColumnName.DataSourceColumnID = New Guid("97c106d7-97cb-426a-8bf4-5e925472b71d")
            columnDataSourceColumnName.ColumnType = ColumnType.DBColumn
            columnDataSourceColumnName.DBIsRequired = False
        End If

        columnDataSourceID = MyBase.Columns("DataSourceID")
        If Not columnDataSourceID Is Nothing Then
            columnDataSourceID.DataSourceColumnID = New Guid("9f08405b-a772-4a43-b5ab-a740bd3bc96e")
            columnDataSourceID.ColumnType = ColumnType.DBColumn
            columnDataSourceID.DBIsRequired = True
        End If

        columnDescription = MyBase.Columns("Description")
        If Not columnDescription Is Nothing Then
            columnDescription.DataSourceColumnID = New Guid("ba5463da-3fb3-4ff6-900a-8ab97af8679d")
            columnDescription.ColumnType = ColumnType.DBColumn
            columnDescription.DBIsRequired = False
        End If

        columnIsEnabled = MyBase.Columns("IsEnabled")
        If Not columnIsEnabled Is Nothing Then
            columnIsEnabled.DataSourceColumnID = New Guid("9ab1e99a-4f90-4c0c-bd4e-f54665e078aa")
            columnIsEnabled.ColumnType = ColumnType.DBColumn
            columnIsEnabled.DBIsRequired = True
        End If

        columnLastModifiedDate = MyBase.Columns("LastModifiedDate")
        If Not columnLastModifiedDate Is Nothing Then
            columnLastModifiedDate.DataSourceColumnID = New Guid("cadc9fd7-c8bd-4014-bd59-26c3875ef1b5")
            columnLastModifiedDate.ColumnType = ColumnType.DBColumn
            columnLastModifiedDate.DBIsRequired = False
        End If

        columnUDFLookupValuesID = MyBase.Columns("UDFLookupValuesID")
        If Not columnUDFLookupValuesID Is Nothing Then
            columnUDFLookupValuesID.DataSourceColumnID = New Guid("4dc87485-35b1-425f-a2f8-6435b872d683")
            columnUDFLookupValuesID.ColumnType = ColumnType.DBColumn
            columnUDFLookupValuesID.DBIsRequired = True
        End If

        columnValue = MyBase.Columns("Value")
        If Not columnValue Is Nothing Then
            columnValue.DataSourceColumnID = New Guid("9dadc3f6-d426-4d1d-a3dc-fe20f826aea3")
            columnValue.ColumnType = ColumnType.DBColumn
            columnValue.DBIsRequired = False
        End If

    End Sub

    ''' <summary>
    ''' Initializes the DataColumn objects and sets their properties.
    ''' </summary>
    Private Sub InitClass()
        CanRemoveColumnsNotNeeded = True

        'columnDataSourceColumnName 
        columnDataSourceColumnName = New FENSALIXDataColumn("DataSourceColumnName", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("97c106d7-97cb-426a-8bf4-5e925472b71d"))
        MyBase.Columns.Add(columnDataSourceColumnName)
        columnDataSourceColumnName.ColumnType = ColumnType.DBColumn
        columnDataSourceColumnName.DBIsRequired = False
        ' ADO.NET enforces MaxLength on string columns, so assigning a DataSourceColumnName longer
        ' than 128 characters raises an ArgumentException when it is set rather than on save.
        columnDataSourceColumnName.MaxLength = 128

        'columnDataSourceID 
        columnDataSourceID = New FENSALIXDataColumn("DataSourceID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("9f08405b-a772-4a43-b5ab-a740bd3bc96e"))
        MyBase.Columns.Add(columnDataSourceID)
        columnDataSourceID.ColumnType = ColumnType.DBColumn
        columnDataSourceID.DBIsRequired = True

        'columnDescription 
        columnDescription = New FENSALIXDataColumn("Description", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("ba5463da-3fb3-4ff6-900a-8ab97af8679d"))
        MyBase.Columns.Add(columnDescription)
        columnDescription.ColumnType = ColumnType.DBColumn
        columnDescription.DBIsRequired = False
        columnDescription.MaxLength = 255

        'columnIsEnabled 
        columnIsEnabled = New FENSALIXDataColumn("IsEnabled", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("9ab1e99a-4f90-4c0c-bd4e-f54665e078aa"))
        MyBase.Columns.Add(columnIsEnabled)
        columnIsEnabled.ColumnType = ColumnType.DBColumn
        columnIsEnabled.DBIsRequired = True

        'columnLastModifiedDate 
        columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("cadc9fd7-c8bd-4014-bd59-26c3875ef1b5"))
        MyBase.Columns.Add(columnLastModifiedDate)
        columnLastModifiedDate.ColumnType = ColumnType.DBColumn
        columnLastModifiedDate.DBIsRequired = False

        'columnUDFLookupValuesID 
        columnUDFLookupValuesID = New FENSALIXDataColumn("UDFLookupValuesID", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New System.Guid("4dc87485-35b1-425f-a2f8-6435b872d683"))
        MyBase.Columns.Add(columnUDFLookupValuesID)
        columnUDFLookupValuesID.ColumnType = ColumnType.DBColumn
        columnUDFLookupValuesID.DBIsRequired = True
        ' Locally created rows take IDs counting down from the seed by the step: the first three
        ' new rows get -1, -2 and -3, so they stay distinct from each other before they are saved.
        columnUDFLookupValuesID.AutoIncrement = True
        columnUDFLookupValuesID.AutoIncrementSeed = -1
        columnUDFLookupValuesID.AutoIncrementStep = -1
        ' Together with the auto-increment above, this means a row cannot enter the table without
        ' an ID, which the primary key constraint below needs.
        columnUDFLookupValuesID.AllowDBNull = False

        'columnValue 
        columnValue = New FENSALIXDataColumn("Value", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("9dadc3f6-d426-4d1d-a3dc-fe20f826aea3"))
        MyBase.Columns.Add(columnValue)
        columnValue.ColumnType = ColumnType.DBColumn
        columnValue.DBIsRequired = False
        ' Description above and Value here share the 255 character limit, enforced at set time in
        ' the same way.
        columnValue.MaxLength = 255

        ' Passing True makes this constraint the table's PrimaryKey, which Rows.Find in
        ' FindByUDFLookupValuesID depends on; adding two rows with the same ID raises a
        ' ConstraintException.
        Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_UserDefinedFieldLookupValues", New DataColumn() {columnUDFLookupValuesID}, True))

        ' Variables need to be initialized when a brand-new table is created to 
        ' prevent problems with the fact that the DB could be different depending
        ' on which client is being used.
        InitVars()

    End Sub

    ''' <summary>
    ''' Overriding this makes NewRow and data loads create FENSALIX_UserDefinedFieldLookupValuesRow
    ''' objects, which the typed base class and the row casts in this table rely on.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New FENSALIX_UserDefinedFieldLookupValuesRow(builder)
    End Function

    ''' <summary>
    ''' Searches by the primary key; returns Nothing when no row has the ID, for example 5 when the
    ''' table holds only rows -1 and 7.
    ''' </summary>
    Public Function FindByUDFLookupValuesID(ByVal UDFLookupValuesID As Int32) As FENSALIX_UserDefinedFieldLookupValuesRow
        Return CType(Me.Rows.Find(New Object() {UDFLookupValuesID}), FENSALIX_UserDefinedFieldLookupValuesRow)
    End Function

#End Region

#Region "Bridge Links"

    ''' <summary>
    ''' Shared, so it can be read without a table instance; each call returns the same fixed Guid
    ''' value.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_UserDefinedFieldLookupValues() As Guid
        Get
            Return New Guid("41c29f2a-d2ec-4112-8b67-b1d3a41fd089")
        End Get
    End Property

    Public Shared ReadOnly Property LinkFENSALIX_UserDefinedFieldLookupValuesToFENSALIX_DataSource() As Guid
        Get
            Return New Guid("e27a221c-4c27-41fd-8228-90d4fd432fbe")
        End Get
    End Property

#End Region

End Class

''' <summary>
''' Typed row whose properties read raw data through GetItemData and convert it to the property
''' type, and write through SetRowItemData, each time resolving the column through the owning
''' table's column property.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_UserDefinedFieldLookupValuesRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_UserDefinedFieldLookupValuesDataTable)

    Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub

#Region " Default Property "

    Public Property DataSourceColumnName() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(MyBase.GetItemData(Me.Table.DataSourceColumnNameColumn))
        End Get
        Set(ByVal Value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceColumnNameColumn, Value)
        End Set
    End Property

    ''' <summary>
    ''' Value-type columns are exposed as Nullable, so callers have to handle an unset value even
    ''' where the column is flagged as required.
    ''' </summary>
    Public Property DataSourceID() As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(MyBase.GetItemData(Me.Table.DataSourceIDColumn))
        End Get
        Set(ByVal Value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceIDColumn, Value)
        End Set
    End Property

    Public Property Description() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(MyBase.GetItemData(Me.Table.DescriptionColumn))
        End Get
        Set(ByVal Value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DescriptionColumn, Value)
        End Set
    End Property

    Public Property IsEnabled() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(MyBase.GetItemData(Me.Table.IsEnabledColumn))
        End Get
        Set(ByVal Value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsEnabledColumn, Value)
        End Set
    End Property

    Public Property LastModifiedDate() As System.Nullable(Of System.DateTime)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.DateTime))(MyBase.GetItemData(Me.Table.LastModifiedDateColumn))
        End Get
        Set(ByVal Value As System.Nullable(Of System.DateTime))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedDateColumn, Value)
        End Set
    End Property

    ''' <summary>
    ''' For a row created in this table this holds the negative auto-increment value from the seed
    ''' and step above, not an ID read from storage.
    ''' </summary>
    Public Property UDFLookupValuesID() As System.Nullable(Of System.Int32)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Int32))(MyBase.GetItemData(Me.Table.UDFLookupValuesIDColumn))
        End Get
        Set(ByVal Value As System.Nullable(Of System.Int32))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.UDFLookupValuesIDColumn, Value)
        End Set
    End Property

    ''' <summary>
    ''' The setter parameter shares the property name Value; inside the setter that name refers to
    ''' the parameter, not the property.
    ''' </summary>
    Public Property Value() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(MyBase.GetItemData(Me.Table.ValueColumn))
        End Get
        Set(ByVal Value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ValueColumn, Value)
        End Set
    End Property

#End Region

End Class
