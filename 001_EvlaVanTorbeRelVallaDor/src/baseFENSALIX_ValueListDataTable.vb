' Defines the typed ValueList table and its row type. The constructor names the table and calls
' InitClass, which adds three columns, makes the Guid ValueListID the primary key and calls
' InitVars. InitVars rebinds the column fields by name and restamps their settings, returning
' early when the LastModifiedDate field already belongs to this table, as it does right after
' InitClass. Rows read and write their values only through the table's column properties.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

<System.Diagnostics.DebuggerStepThrough()> _
Partial Public Class baseFENSALIX_ValueListDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_ValueListRow, FENSALIXDataTableAdapter)

    ''' <summary>
    ''' Column references shared by the column properties and the row accessors; only
    ''' LastModifiedDate has a by-name fallback lookup.
    ''' </summary>
    Private columnLastModifiedDate As FENSALIXDataColumn
    Private columnValueListID As FENSALIXDataColumn
    Private columnValueListName As FENSALIXDataColumn

    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    Friend Sub New()
        MyBase.New("FENSALIX_ValueList")

        ' InitClass must run here so the columns and the primary key exist before any accessor is
        ' used.
        InitClass()

    End Sub

#Region "Default properties"

    ''' <summary>
    ''' Get the ID of the DataSource that this represents
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>Note that the datasource ID must be declared in this class rather than the base, because the able may be used for an update only of a 
    ''' subset of the data loaded into a user defined field (subset of columns)</remarks>
    Public Overrides ReadOnly Property DataSourceID() As Guid
        Get
            ' Fixed data source identifier for this table, distinct from the lookup-values
            ' table's; each call builds an equal Guid value.
            Return New Guid("2863d7f5-836e-44da-988d-22fedb103f1b")
        End Get
    End Property

    ''' <summary>
    ''' Re-finds the column by name when the cached field is Nothing or belongs to another table,
    ''' then caches the result.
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

    ''' <summary>
    ''' Returns the cached field directly; it is Nothing if InitVars bound it against a Columns
    ''' collection lacking ValueListID.
    ''' </summary>
    Public ReadOnly Property ValueListIDColumn() As FENSALIXDataColumn
        Get
            Return columnValueListID
        End Get
    End Property

    Public ReadOnly Property ValueListNameColumn() As FENSALIXDataColumn
        Get
            Return columnValueListName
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
        If Not columnLastModifiedDate Is Nothing AndAlso columnLastModifiedDate.Table Is Me Then Exit Sub

        ' The early-exit test above checks for Nothing first, so a field that was never set falls
        ' through to rebinding here; each column missing from Columns is skipped.
        columnLastModifiedDate = MyBase.Columns("LastModifiedDate")
        If Not columnLastModifiedDate Is Nothing Then
            columnLastModifiedDate.DataSourceColumnID = New Guid("6b0277ae-b91e-48f0-ba41-bff74d5141cd")
            columnLastModifiedDate.ColumnType = ColumnType.DBColumn
            columnLastModifiedDate.DBIsRequired = False
        End If

        columnValueListID = MyBase.Columns("ValueListID")
        If Not columnValueListID Is Nothing Then
            columnValueListID.DataSourceColumnID = New Guid("4049906f-578d-430e-a2b9-288574d19b9f")
            columnValueListID.ColumnType = ColumnType.DBColumn
            columnValueListID.DBIsRequired = True
        End If

        columnValueListName = MyBase.Columns("ValueListName")
        If Not columnValueListName Is Nothing Then
            columnValueListName.DataSourceColumnID = New Guid("4736d75e-2b52-49dd-a583-5ecc34cdb20a")
            columnValueListName.ColumnType = ColumnType.DBColumn
            columnValueListName.DBIsRequired = False
        End If

    End Sub

    ''' <summary>
    ''' Initializes the DataColumn objects and sets their properties.
    ''' </summary>
    Private Sub InitClass()
        CanRemoveColumnsNotNeeded = True

        'columnLastModifiedDate 
        columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("6b0277ae-b91e-48f0-ba41-bff74d5141cd"))
        MyBase.Columns.Add(columnLastModifiedDate)
        columnLastModifiedDate.ColumnType = ColumnType.DBColumn
        columnLastModifiedDate.DBIsRequired = False

        'columnValueListID 
        columnValueListID = New FENSALIXDataColumn("ValueListID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("4049906f-578d-430e-a2b9-288574d19b9f"))
        MyBase.Columns.Add(columnValueListID)
        columnValueListID.ColumnType = ColumnType.DBColumn
        columnValueListID.DBIsRequired = True
        ' ValueListID has no auto-increment, so a row must be given a Guid before it is added;
        ' adding one without it raises NoNullAllowedException.
        columnValueListID.AllowDBNull = False

        'columnValueListName 
        columnValueListName = New FENSALIXDataColumn("ValueListName", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("4736d75e-2b52-49dd-a583-5ecc34cdb20a"))
        MyBase.Columns.Add(columnValueListName)
        columnValueListName.ColumnType = ColumnType.DBColumn
        columnValueListName.DBIsRequired = False
        ' ValueListName values longer than 150 characters are rejected with an ArgumentException
        ' when set.
        columnValueListName.MaxLength = 150

        ' True marks this as the primary key, so FindByValueListID works and duplicate Guids raise
        ' a ConstraintException.
        Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_ValueList", New DataColumn() {columnValueListID}, True))

        ' Variables need to be initialized when a brand-new table is created to 
        ' prevent problems with the fact that the DB could be different depending
        ' on which client is being used.
        InitVars()

    End Sub

    ''' <summary>
    ''' Makes NewRow and data loads produce FENSALIX_ValueListRow instances.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New FENSALIX_ValueListRow(builder)
    End Function

    Public Function FindByValueListID(ByVal ValueListID As System.Guid) As FENSALIX_ValueListRow
        ' Searches by the primary key and returns Nothing when no row has this Guid.
        Return CType(Me.Rows.Find(New Object() {ValueListID}), FENSALIX_ValueListRow)
    End Function

#End Region

#Region "Bridge Links"

    ''' <summary>
    ''' Shared, so it can be read without a table instance; each call returns the same fixed Guid
    ''' value.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_ValueListValueToFENSALIX_ValueList() As Guid
        Get
            Return New Guid("b47b6899-37cb-4acd-bd04-c043cc79ffd4")
        End Get
    End Property

#End Region

End Class

''' <summary>
''' Typed row for ValueList; every accessor resolves its column through the owning table's column
''' property.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_ValueListRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_ValueListDataTable)

    Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub

#Region " Default Property "


    Public Property LastModifiedDate() As System.Nullable(Of System.DateTime)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.DateTime))(MyBase.GetItemData(Me.Table.LastModifiedDateColumn))
        End Get
        Set(ByVal Value As System.Nullable(Of System.DateTime))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedDateColumn, Value)
        End Set
    End Property

    ''' <summary>
    ''' The column rejects nulls only once the row is in the table; a row fresh from NewRow starts
    ''' without a ValueListID until one is set here.
    ''' </summary>
    Public Property ValueListID() As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(MyBase.GetItemData(Me.Table.ValueListIDColumn))
        End Get
        Set(ByVal Value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ValueListIDColumn, Value)
        End Set
    End Property

    Public Property ValueListName() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(MyBase.GetItemData(Me.Table.ValueListNameColumn))
        End Get
        Set(ByVal Value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ValueListNameColumn, Value)
        End Set
    End Property


#End Region

End Class
