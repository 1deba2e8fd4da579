''' <summary>
''' Defines the schema behind the OLEDB update table: five columns, a composite primary key on
''' DataSourceID and LogicalDatabaseName, and a row factory that builds
''' CCC_DataSource_OLEDBUpdateRow. The constructor names the table and calls InitClass, which
''' creates the columns, adds the key and ends by calling InitVars. InitVars rebinds the column
''' fields by name and stamps each with its fixed GUID and DB flags. It returns at once when the
''' fields already belong to this table. Column accessors return the cached fields, and two of them
''' look the column up again when the cached one belongs to another table.
''' </summary>
<Global.System.Diagnostics.DebuggerStepThrough()> _
Public Class baseCCC_DataSource_OLEDBUpdateDataTable
    Inherits FENSALIXTypedDataTableBase(Of CCC_DataSource_OLEDBUpdateRow, EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXDataTableAdapter)

#Region "Variables"


#End Region 'Variables

#Region "Properties"

#End Region 'Properties

#Region "Methods"

    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        ' Only forwards to the base.
        MyBase.OnColumnChanged(e)
    End Sub

    ''' <summary>
    ''' Friend, so only code inside the assembly, such as the derived table's constructors, can
    ''' build it.
    ''' </summary>
    Friend Sub New()
        MyBase.New("CCC_DataSource_OLEDBUpdate")
        'this call to initclass creates new instances of datacolumn classes
        InitClass()
    End Sub


    ''' <summary>
    ''' Parses the same fixed GUID on every call, so the table identity never varies.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID() As System.Guid
        Get
            Return New System.Guid("1e101f50-c9ce-4182-9050-032e9e2145cc")
        End Get
    End Property

#Region " DataColumns "

#Region " NamingConventions "

#End Region 'NamingConventions

#Region " Constants "

#End Region 'Constants

#Region " DataSourceColumns "

    Private columnDataSourceCaption As CCCDataColumn

    Public ReadOnly Property DataSourceCaptionColumn() As CCCDataColumn
        Get
            ' Looks the column up again when nothing is cached or the cached column belongs to
            ' another table.
            If columnDataSourceCaption Is Nothing OrElse columnDataSourceCaption.Table IsNot Me Then
                columnDataSourceCaption = FindColumn("DataSourceCaption", True)
            End If
            Return columnDataSourceCaption
        End Get
    End Property

    Private columnDataSourceID As CCCDataColumn

    Public ReadOnly Property DataSourceIDColumn() As CCCDataColumn
        Get
            ' Returns the cached field without the ownership check used by
            ' DataSourceCaptionColumn. InitVars keeps it current.
            Return columnDataSourceID
        End Get
    End Property

    Private columnLogicalDatabaseName As CCCDataColumn

    Public ReadOnly Property LogicalDatabaseNameColumn() As CCCDataColumn
        Get
            Return columnLogicalDatabaseName
        End Get
    End Property

    Private columnOLEDBFileLastUpdatedUTC As CCCDataColumn

    Public ReadOnly Property OLEDBFileLastUpdatedUTCColumn() As CCCDataColumn
        Get
            If columnOLEDBFileLastUpdatedUTC Is Nothing OrElse columnOLEDBFileLastUpdatedUTC.Table IsNot Me Then
                columnOLEDBFileLastUpdatedUTC = FindColumn("OLEDBFileLastUpdatedUTC", True)
            End If
            Return columnOLEDBFileLastUpdatedUTC
        End Get
    End Property

    Private columnOLEDBPhysicalTableName As CCCDataColumn

    Public ReadOnly Property OLEDBPhysicalTableNameColumn() As CCCDataColumn
        Get
            Return columnOLEDBPhysicalTableName
        End Get
    End Property

#End Region 'DataSourceColumns

#End Region 'DataColumns

#Region " DataTable Functions "

#Region " Common "

    Public Overrides Sub InitVars()
        ' DataSourceCaption serves as the marker for all fields. When called at the end of
        ' InitClass, the fields were just added to this table, so the method exits here.
        If columnDataSourceCaption IsNot Nothing AndAlso columnDataSourceCaption.Table Is Me Then Exit Sub 'Only set up the columns if this table isn't already set up.

        ' The name lookup yields Nothing for a missing column, which the guard below skips. A
        ' column that is not a CCCDataColumn makes the cast throw.
        columnDataSourceCaption = DirectCast(Columns("DataSourceCaption"), CCCDataColumn) 'PropertyDataType = DBTypeString , PropertySize = 128, PropertyIsNullable = True ,ColumnCaption = Caption we display to users.
        If (columnDataSourceCaption IsNot Nothing) Then
            With columnDataSourceCaption
                ' Uses the same GUID as InitClass, so a rebound column keeps its identity.
                .DataSourceColumnID = New System.Guid("52b89bde-7fb0-4f1a-95e5-9e98196a99b4")
                .ColumnType = ColumnType.DBColumn
                .DBIsRequired = False
            End With
        End If

        ' The DBIsRequired values set here repeat those in InitClass.
        columnDataSourceID = DirectCast(Columns("DataSourceID"), CCCDataColumn) 'PropertyDataType = DBTypeGuid , PropertySize = 16, PropertyIsNullable = False ,ColumnCaption = Caption we display to users.
        If (columnDataSourceID IsNot Nothing) Then
            With columnDataSourceID
                .DataSourceColumnID = New System.Guid("89593f10-5c5c-4072-8018-c7041dca23bc")
                .ColumnType = ColumnType.DBColumn
                .DBIsRequired = True
            End With
        End If

        columnLogicalDatabaseName = DirectCast(Columns("LogicalDatabaseName"), CCCDataColumn) 'PropertyDataType = DBTypeString , PropertySize = 128, PropertyIsNullable = False ,ColumnCaption = Caption we display to users.
        If (columnLogicalDatabaseName IsNot Nothing) Then
            With columnLogicalDatabaseName
                .DataSourceColumnID = New System.Guid("c0aca490-0a24-41f7-82fc-f2ffa19585a2")
                .ColumnType = ColumnType.DBColumn
                .DBIsRequired = True
            End With
        End If

        columnOLEDBFileLastUpdatedUTC = DirectCast(Columns("OLEDBFileLastUpdatedUTC"), CCCDataColumn) 'PropertyDataType = DBTypeDateTime , PropertySize = 8, PropertyIsNullable = True ,ColumnCaption = Caption we display to users.
        If (columnOLEDBFileLastUpdatedUTC IsNot Nothing) Then
            With columnOLEDBFileLastUpdatedUTC
                .DataSourceColumnID = New System.Guid("31cbf781-83b4-4ece-b9cf-a79db4efe492")
                .ColumnType = ColumnType.DBColumn
                .DBIsRequired = False
            End With
        End If

        columnOLEDBPhysicalTableName = DirectCast(Columns("OLEDBPhysicalTableName"), CCCDataColumn) 'PropertyDataType = DBTypeString , PropertySize = 510, PropertyIsNullable = False ,ColumnCaption = Caption we display to users.
        If (columnOLEDBPhysicalTableName IsNot Nothing) Then
            With columnOLEDBPhysicalTableName
                .DataSourceColumnID = New System.Guid("7156f659-85ac-42b3-b7e7-b74530ef15af")
                .ColumnType = ColumnType.DBColumn
                .DBIsRequired = True
            End With
        End If
    End Sub

    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = True

#Region " DataSourceColumns "

        ' GUID and flags match those InitVars applies, so a table built either way ends with the
        ' same column metadata.
        columnDataSourceCaption = New CCCDataColumn("DataSourceCaption", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("52b89bde-7fb0-4f1a-95e5-9e98196a99b4"))
        MyBase.Columns.Add(columnDataSourceCaption)
        columnDataSourceCaption.ColumnType = ColumnType.DBColumn
        columnDataSourceCaption.DBIsRequired = False
        columnDataSourceCaption.MaxLength = 128

        columnDataSourceID = New CCCDataColumn("DataSourceID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("89593f10-5c5c-4072-8018-c7041dca23bc"))
        MyBase.Columns.Add(columnDataSourceID)
        columnDataSourceID.ColumnType = ColumnType.DBColumn
        columnDataSourceID.DBIsRequired = True
        ' The DataTable rejects a row without this value when it is added, so AddNewRow sets it
        ' before Rows.Add.
        columnDataSourceID.AllowDBNull = False

        columnLogicalDatabaseName = New CCCDataColumn("LogicalDatabaseName", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("c0aca490-0a24-41f7-82fc-f2ffa19585a2"))
        MyBase.Columns.Add(columnLogicalDatabaseName)
        columnLogicalDatabaseName.ColumnType = ColumnType.DBColumn
        columnLogicalDatabaseName.DBIsRequired = True
        columnLogicalDatabaseName.MaxLength = 128
        ' Also non-null and capped at 128 characters; longer strings are rejected on assignment.
        columnLogicalDatabaseName.AllowDBNull = False

        ' Left nullable; the sync treats a null here as a separate case from a timestamp.
        columnOLEDBFileLastUpdatedUTC = New CCCDataColumn("OLEDBFileLastUpdatedUTC", GetType(Date), Nothing, System.Data.MappingType.Element, New System.Guid("31cbf781-83b4-4ece-b9cf-a79db4efe492"))
        MyBase.Columns.Add(columnOLEDBFileLastUpdatedUTC)
        columnOLEDBFileLastUpdatedUTC.ColumnType = ColumnType.DBColumn
        columnOLEDBFileLastUpdatedUTC.DBIsRequired = False

        columnOLEDBPhysicalTableName = New CCCDataColumn("OLEDBPhysicalTableName", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("7156f659-85ac-42b3-b7e7-b74530ef15af"))
        MyBase.Columns.Add(columnOLEDBPhysicalTableName)
        columnOLEDBPhysicalTableName.ColumnType = ColumnType.DBColumn
        ' Flagged as required for the database, but AllowDBNull is not set, so the DataTable
        ' itself still accepts a null.
        columnOLEDBPhysicalTableName.DBIsRequired = True
        ' String values longer than 255 characters are rejected when assigned.
        columnOLEDBPhysicalTableName.MaxLength = 255
#End Region 'DataSourceColumns

        ' The final True makes this the primary key. Adding or changing a row to a duplicate
        ' DataSourceID and LogicalDatabaseName pair throws.
        MyBase.Constraints.Add(New System.Data.UniqueConstraint("PK_CCC_DataSource_OLEDBUpdate", New System.Data.DataColumn() {columnDataSourceID, columnLogicalDatabaseName}, True))

        ' Called last, after the columns exist. Because they already belong to this table, it
        ' returns immediately.
        InitVars()
    End Sub

    Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
        ' Every row this table creates is the typed row, which is what lets AddNewRow cast
        ' NewRowWithDefaults.
        Return New CCC_DataSource_OLEDBUpdateRow(builder)
    End Function

    Public Function FindByDataSourceID(ByVal DataSourceID As System.Guid) As CCC_DataSource_OLEDBUpdateRow
        ' Matches on DataSourceID alone, so when one data source has rows for several logical
        ' databases, the first is returned. A null cell never matches.
        Return Me.FirstOrDefault(Function(row) DataSourceID.Equals(row(columnDataSourceID)))
    End Function


#End Region 'Common

#End Region 'DataTable Functions

#Region " Table LinkID Constants "

    Public Shared ReadOnly Property LinkCCC_DataSource_OLEDBUpdateToCCC_DataSource() As Guid
        Get
            ' A fixed GUID, returned the same on every call.
            Return New System.Guid("87a40b85-4e51-4bd8-8e4b-9caadeb98d6c")
        End Get
    End Property


#End Region 'Linked Table Guids

#End Region 'Methods

End Class
